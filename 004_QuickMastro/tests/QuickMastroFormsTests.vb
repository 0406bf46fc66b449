' QuickMastro's own forms, RalveTra, fixed assets: jobs of their files that are in the build.
Public Class QuickMastroFormsTests

    ' Message boxes of the code under test are closed as soon as they show.
    Private Shared Function CloseMessageBoxes() As Windows.Forms.Timer
        Dim t As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList()
                                   If f.GetType().Name.Contains("MessageBox") Then f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    Private Shared Function NewAgenda(file As String) As QuickMastro.frmAddAgenda
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        App.Launcher.Bootstrapper.SeventhFolderPath = file
        ' As the home page's cmdAdd_Agenda opens it.
        Dim f As New QuickMastro.frmAddAgenda With {.pubIsAdd = True, .pubIsFromMenu = True}
        f.Show()
        Return f
    End Function

    ' Agenda (home page, add button): the event is stored in the agenda table, the date as yyyyMMdd
    ' and the first number 000000001, state A for an active event.
    <Fact>
    Public Sub AgendaEventIsStoredWithItsDateTimeAndState()
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "agenda" & Guid.NewGuid().ToString("N") & ".mdf")
        Dim f = NewAgenda(file)
        f.txtData.Text = "09/07/2024"
        f.DTP_ORA.Value = New Date(2024, 7, 9, 14, 30, 0)
        f.txtOggetto.Text = "Riunione"
        Using t = CloseMessageBoxes()
            f.cmdOK.PerformClick()
        End Using
        Assert.False(f.Visible)
        Assert.NotEqual(0, Apollo.ApolloAPI.sx_Use(file, "T", 1, 3))
        Apollo.ApolloAPI.sx_GoTop()
        Assert.Equal("20240709", Apollo.ApolloAPI.sx_GetString("DATA").Trim())
        Assert.Equal("14:30", Apollo.ApolloAPI.sx_GetString("ORA").Trim())
        Assert.Equal("Riunione", Apollo.ApolloAPI.sx_GetString("OGGETTO").Trim())
        Assert.Equal("000000001", Apollo.ApolloAPI.sx_GetString("PROG").Trim())
        Assert.Equal("A", Apollo.ApolloAPI.sx_GetString("STATO").Trim())
        Apollo.ApolloAPI.sx_Close()
    End Sub

    ' A date that is no date stores nothing and leaves the form open.
    <Fact>
    Public Sub AgendaWithABadDateStoresNothing()
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "agenda" & Guid.NewGuid().ToString("N") & ".mdf")
        Dim f = NewAgenda(file)
        f.txtData.Text = "31/02/2024"
        f.txtOggetto.Text = "Riunione"
        f.cmdOK.PerformClick()
        Assert.True(f.Visible)
        Assert.False(IO.File.Exists(file))
        f.Close()
    End Sub

    ' E-invoice reading (import screens): the document date comes back as dd/MM/yyyy, the screens cut
    ' it by position; a TD04 document is a credit note; a file that is no e-invoice gives a reason.
    <Fact>
    Public Sub EInvoiceIsReadWithItalianDateAndCreditNoteFlag()
        Dim file = IO.Path.GetTempFileName()
        IO.File.WriteAllText(file, "<p:FatturaElettronica versione='FPR12' xmlns:p='http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2'>" &
            "<FatturaElettronicaHeader><CedentePrestatore><DatiAnagrafici><Anagrafica><Denominazione>ALFA</Denominazione></Anagrafica></DatiAnagrafici></CedentePrestatore></FatturaElettronicaHeader>" &
            "<FatturaElettronicaBody><DatiGenerali><DatiGeneraliDocumento><TipoDocumento>TD04</TipoDocumento><Data>2024-07-09</Data><Numero>12</Numero></DatiGeneraliDocumento></DatiGenerali></FatturaElettronicaBody></p:FatturaElettronica>")
        Dim x As New QuickMastro.clsFTE_XML
        Assert.Equal("", x.ReadXML(file, False))
        Assert.True(x.IsFatturaOrdinaria And x.IsNotaDiCredito)
        Assert.Equal("09/07/2024", x.FTE_ORD.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.Data)
        Assert.Equal("ALFA", x.FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Denominazione)
        IO.File.WriteAllText(file, "<Altro/>")
        Assert.NotEqual("", x.ReadXML(file, False))
        Assert.False(x.IsFatturaOrdinaria)
    End Sub

    ' Document number (invoice screens' "from quote" step, frm_FT_AskNumSingle): the quote register
    ' opens on its last number; OK with a stored number reads that quote's simplified-invoice flag.
    Private Shared Function NewAskNum() As QuickMastro.frm_FT_AskNumSingle
        Dim t = IO.Path.Combine(IO.Path.GetTempPath(), "prev" & Guid.NewGuid().ToString("N") & ".dbf")
        SessionState.AppState.ReportExtraColumnAE = t
        Apollo.ApolloAPI.sx_Use(t, "T", 0, 3)
        For Each r In {({"41", "NO"}), ({"42", "SI"})}
            Apollo.ApolloAPI.sx_AppendBlank()
            Apollo.ApolloAPI.sx_Replace("#29616", 1024, r(0))
            Apollo.ApolloAPI.sx_Replace("#55384", 1024, r(1))
        Next
        Apollo.ApolloAPI.sx_Commit()
        Apollo.ApolloAPI.sx_IndexTag(0, "#30350", "#29616")
        Apollo.ApolloAPI.sx_CloseAll()
        SessionState.AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Windows.Forms.Screen.PrimaryScreen}
        SessionState.AppState.ScreenInfo = SessionState.AppState.MainMenuForm
        Dim f As New QuickMastro.frm_FT_AskNumSingle With {.pubNUMREGISTRO = 1, .pubTipoDOC = "VE"}
        f.Show()
        Return f
    End Function

    <Fact>
    Public Sub AskNumberShowsTheLastQuoteAndReadsTheChosenOne()
        Dim f = NewAskNum()
        Assert.Equal("42", f.txtNumOp.Text)
        Assert.Equal("001", f.lblNumReg.Text)
        f.txtNumOp.Text = "42"
        f.cmdOK.PerformClick()
        Assert.Equal(1, f.pubResult)
        Assert.Equal("SI", f.pubIsSemplificata)
    End Sub

    ' A number that is no number keeps the dialog open as cancelled.
    <Fact>
    Public Sub AskNumberRefusesANonNumber()
        Dim f = NewAskNum()
        f.txtNumOp.Text = "abc"
        f.cmdOK.PerformClick()
        Assert.True(f.Visible)
        Assert.Equal(2, f.pubResult)
        Assert.Equal("NO", f.pubIsSemplificata)
        f.Close()
    End Sub
End Class
