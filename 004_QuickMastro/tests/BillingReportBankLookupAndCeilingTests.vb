' The billing reports' progressive number, the bank lookup's close and the
' ceiling screen's save, run through the program's own code.
<Collection("AppState")>
Public Class BillingReportBankLookupAndCeilingTests

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
    End Sub

    Private Shared Function G(n As Integer) As String
        Return Resources2.StringTable.GetString2(n)
    End Function

    ' The billing reports' filter: a starting progressive number above 32767, left by the field,
    ' no longer makes the run fail.
    <Fact>
    Public Sub ReportRunTakesALargeProgressiveNumber()
        SessionState.AppState.CurrencyCode = "01/01/2024"
        Using f As New BillingReports.ReportFilterForm
            f.mskData1.Text = "01/03/2024"
            f.txtNumProgr.Text = "40000"
            Dim t = GetType(BillingReports.ReportFilterForm)
            t.GetMethod("txtNumProgr_Validating", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f.txtNumProgr, New ComponentModel.CancelEventArgs()})
            t.GetMethod("RunReport", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {G(342), 2S})
            Assert.Equal(13S, f.ExitCode)
        End Using
    End Sub

    ' The bank lookup (BankLookup) closes when the user closes it over an empty grid.
    <Fact>
    Public Sub BankLookupClosesOverAnEmptyGrid()
        Using f As New BankLookup.BankLookupForm
            f.FlexConti.RowCount = 0
            Dim e As New Windows.Forms.FormClosingEventArgs(Windows.Forms.CloseReason.UserClosing, False)
            GetType(BankLookup.BankLookupForm).GetMethod("BankLookupForm_FormClosing", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f, e})
            Assert.False(e.Cancel)
        End Using
    End Sub

    ' The ceiling screen's save of the earlier years (cmdRegistraPrec) writes an edited January of
    ' the oldest year, grid row 0, to its month record.
    <Fact>
    Public Sub CeilingSaveWritesTheFirstRow()
        Dim dir = DueDatesAgentsAndAttachmentsTests.NewCompany()
        SessionState.AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Windows.Forms.Screen.PrimaryScreen}
        SessionState.AppState.ReportFormatText = ""
        Dim file = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.FormNoteText & "23"
        Apollo.ApolloAPI.sx_Use(file & ".DBF", "T37F", 0, 3)
        For m = 1 To 12 : Apollo.ApolloAPI.sx_AppendBlank() : Next
        Apollo.ApolloAPI.sx_Commit() : Apollo.ApolloAPI.sx_Close()
        Try
            Using f As New CeilingReports.CeilingForm
                GetType(CeilingReports.CeilingForm).GetField("annoInCorso", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, "2023")
                GetType(CeilingReports.CeilingForm).GetField("annoPrec", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, "*Fou")
                f.cmbMesePlafond.Items.Add("01") : f.cmbMesePlafond.SelectedIndex = 0
                f.flexEsercizioPrec.Cols = 5 : f.flexEsercizioPrec.RowCount = 0
                f.flexEsercizioPrec.AddItem("01/01/2023" & vbTab & "1000" & vbTab & "0" & vbTab & "0" & vbTab & "0", -1)
                GetType(CeilingReports.CeilingForm).GetMethod("cmdRegistraPrec_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty})
            End Using
            Apollo.ApolloAPI.sx_Use(file & ".DBF", "T37F", 0, 3)
            Apollo.ApolloAPI.sx_Go(1)
            Assert.Equal(1000.0, Apollo.ApolloAPI.sx_GetDouble("r_fle.TOT_DOC_IMP"))
        Finally
            Apollo.ApolloAPI.sx_CloseAll()
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

End Class
