' Opens the accounting entry forms from the main menu, one after another. A stored maintenance
' value can block the whole run. Otherwise each pass takes a document type, either from the
' caller's preset or from the type picker. The type chooses which entry form opens, and the main
' window stays disabled while that form is shown. The local v records whether a pass already
' opened a form, so the last branch acts only as a fallback.
Namespace QuickMastro
Partial Public Class frm__MainMenu

    ' The accounting registrations (moved from the old launcher Accounting2.MainForm, which calls it
    ' here): the entry forms take this main window as their owner (DeferredVatForm's Tag).
    ''' <summary>
    ''' A non-empty reportType is used for the first pass only, and the type picker handles later
    ''' passes. The loop ends only when the picker returns 27.
    ''' </summary>
    Friend Sub OpenReportForm(ByVal reportType As String)
        Dim v As Integer
        Dim storedValue As String = Resources2.StringTable.GetString2(480)
        storedValue = DataMaintenance.DatabaseMaintenance.ReadStoredValue()
        ' When the stored value equals GetString2(106), only an information message is shown and
        ' no picker or form opens.
        If storedValue = Resources2.StringTable.GetString2(106) Then
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(611158), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
        Else
            Dim selectedType As String = ""
            ' Example: OpenReportForm("BETA") opens InvoiceEntry3's form straight away. After that
            ' form closes with 27, reportType has been cleared, so the next pass shows the picker.
            Do
                If Trim(reportType) = "" Then
                    ' Clearing v here lets the fallback at the end run for a picked type that no
                    ' named branch matches.
                    v = 0
                    Dim s As New DocumentTypes.DocumentTypeForm
                    s.cTipoDoc.Text = "TIPO_STAMPA"
                    s.ShowDialog()
                    selectedType = s.SelectedDocType
                    If s._resultCode = 27 Then
                        s.Visible = False
                        Exit Do
                    End If
                Else
                    selectedType = reportType
                    reportType = ""
                End If

                If selectedType = "ALFA" Or selectedType = "ALFAI" Or selectedType = "ALFAC" Or selectedType = "ALFAGG" Then
                    Me.Enabled = False
' Each close that does not give key code 27 jumps back here and opens a new entry form. The main
' window is enabled again only once 27 comes back, and the two other label loops below behave the
' same way.
trova:
                    Dim f As New InvoiceForms.InvoiceEntryForm(selectedType)
                    f.DocTypeCode = selectedType
                    f.ActionCode = "TITLE_3F"
                    f.RefreshDisplay()
                    f.ShowDialog()
                    If f.ClosingKeyCode <> 27 Then GoTo trova
                    Me.Enabled = True
                    v = 1
                End If

                If selectedType = "BETA" Or selectedType = "BETAI" Or selectedType = "BETAC" Or selectedType = "BETAGG" Then
                    Me.Enabled = False
trovaB:
                    Dim f As New InvoiceEntry3.InvoiceEntryForm(selectedType)
                    f.DocumentType2 = selectedType
                    f.DocumentType = "TITLE_3F"
                    f.RefreshDisplay()
                    f.ShowDialog()
                    If f.ExitKeyCode <> 27 Then GoTo trovaB
                    Me.Enabled = True
                    v = 1
                End If

                If selectedType = "GAMMA" Then
                    Me.Enabled = False
trova_gamma:
                    Dim f As New DailyReceiptsEntry.InvoiceEntryForm(selectedType)
                    With f
                        .DocumentType = selectedType
                        .ActionCode = "TITLE_3F"
                        .Start()
                        .ShowDialog()
                        If .LastKeyCode <> 27 Then GoTo trova_gamma
                    End With
                    Me.Enabled = True
                    v = 1
                End If

                ' This opens the same form as the fallback. Setting v here keeps the fallback from
                ' opening a second one.
                If selectedType = "ESTRATTO" Then
                    Me.Enabled = False
                    Dim f As New AccountEntry.DeferredVatForm(Me)
                    Call f.ResetForm()
                    f.AccountCodePrefix = selectedType
                    f.ShowDialog()
                    Me.Enabled = True
                    v = 1
                End If

                If selectedType = "RADAR" Then
                    Me.Enabled = False
                    Dim f As New Accounting4.AccountForm
                    f.DocumentType = selectedType
                    f.ShowDialog()
                    Me.Enabled = True
                    v = 1
                End If

                ' Any other picked type, an empty SelectedDocType included, opens the registration
                ' form with that type as its AccountCodePrefix.
                If v = 0 Then
                    Me.Enabled = False
                    Dim f As New AccountEntry.DeferredVatForm(Me)
                    Call f.ResetForm()
                    f.AccountCodePrefix = selectedType
                    f.ShowDialog()
                    Me.Enabled = True
                    v = 1
                End If
            Loop
        End If
    End Sub

    ''' <summary>Registrations, and the opening entries made by hand as a first registration.</summary>
    Private Sub OpenRegistrations(ByVal sender As Object, ByVal e As EventArgs) Handles btnRegistrazioni.ClickButtonArea, AperturaContabileToolStripMenuItem.Click, InserimentoDeiSaldiDiAperturaToolStripMenuItem.Click
        ' If a job form is already open in the main window, it is brought forward and no
        ' registration starts.
        If EsisteTaskAttivo() Then Exit Sub
        ' An empty type makes even the first pass ask the picker.
        OpenReportForm("")
    End Sub

End Class
End Namespace
