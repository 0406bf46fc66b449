' Creates the data set for a new year of the current company. The constructor proposes a DD year
' code and a company identifier. OK, F10 or "y" runs DaisyChain, which checks the target, creates
' folders and deploys profile files. It then switches AppState to the new year long enough to fill
' the Reg and m2m tables. DaisyChain saves the session values before the switch, and
' RestoreSession puts them back on success, after a failed batch open, and after an error raised
' once the switch is done. The form hides while DaisyChain runs, and cmdok_Click closes it or
' shows it again depending on the 0 or -1 result.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Imports Apollo.ApolloAPI
Imports QuickMastro
Imports SessionState
Imports Data
Imports AmountTools
Imports App.Deployment
Imports ControlTheming
Imports Connections
Imports Maintenance2
Imports FileServices
Imports ApolloFormatting
Imports App.Launcher


Namespace App.NumberingDialog
Friend Class NumberingForm
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Two-digit year code read from txtAnno by DaisyChain; it names the new folders and becomes
    ''' AppState.ClientNote during the switch.
    ''' </summary>
    Dim DDAppoggio As String
    Private Appggio As String
    ''' <summary>
    ''' Code first proposed by the constructor, kept so txtAnno_Validating can put it back when the
    ''' user's text has no numeric value.
    ''' </summary>
    Dim oldDDses As String = ""

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)
        Call AppHelpers.StyleStatusBar(StatusBar1)
        BatchRunner.RunUnorderedBatch("", True)
        sx_Go(1)
        Dim areaRAG As String = sx_GetString("rag")
        Dim areaAZD As String = sx_GetString("Codici")
        Dim areaCGS As String = sx_GetString("DATSC")
        sx_Close()
        ' Characters 9-10 of CurrencySymbol give the proposed year; for example "23" gives "DD23",
        ' or "DD24" when UnitOfMeasure is "0".
        Dim IndFis As String = Mid(AppState.CurrencySymbol, 9, 2)
        If AppState.UnitOfMeasure <> "0" Then
            Me.txtAnno.Text = "DD" & Val(IndFis).ToString("00")
        Else
            Me.txtAnno.Text = "DD" & (Val(IndFis) + 1).ToString("00")
        End If
        oldDDses = Me.txtAnno.Text

        ' Company identifier is the part of CurrentFile before the first dash, e.g. "ABC-2023"
        ' gives ii = 3 and "ABC"; with no dash InStr returns 0, ii becomes -1, and the whole
        ' trimmed name is used.
        Dim ii As Integer = InStr(1, AppState.CurrentFile, "-", vbTextCompare) - 1
        If ii <= 0 Then
            ii = Len(Trim(AppState.CurrentFile))
        End If
        Me.txtSiglaAZD.Text = Mid(AppState.CurrentFile, 1, ii)
        Me.txtDescriAZD.Text = areaRAG

        Dim appoggio As String = AppState.SpacerTwenty
        If Val(areaCGS) > 0 Then
            If MsgBox("Assenza di chiusure complessive di d.e, (CGS)   ---  Sei sicuro di voler procedere ? ", vbOKCancel + vbCritical, "Attenzione") = vbCancel Then Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Returns 0 on success and -1 on every refusal or error. The form is hidden first, so callers
    ''' must show it again on -1.
    ''' </summary>
    Private Function DaisyChain() As Integer
        On Error GoTo errori
        Dim bSwitched As Boolean = False
        Me.Hide()
        Dim I As Integer
        Dim Stato As Integer
        Dim seq As String
        ' Characters 3-4 of txtAnno work both for "DD24" and for the "0024" that validation
        ' produces, giving "24" either way.
        Dim Anno = Mid(txtAnno.Text, 3, 2)
        DDAppoggio = Val(Anno).ToString("00")
        txtSiglaAZD.Text = UCase(txtSiglaAZD.Text)
        Dim SiglaAZD As String
        SiglaAZD = txtSiglaAZD.Text
        Dim DescrAZD As String
        DescrAZD = txtDescriAZD.Text
        Dim G2Azienda As String
        G2Azienda = AppState.SpacerTwenty
        If Len(Trim(G2Azienda)) = 0 Then
            MsgBox("Non è possibile eseguire la procedura senza aver selezionato l'azienda.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Attenzione")
            DaisyChain = -1
            Exit Function
        End If
        ' Refuses a year whose data file already exists under the current company's path.
        Dim chk As String = AppState.ClientCode & AppState.ClientRegion & G2Azienda & AppState.ReportSourceText & DDAppoggio & "Dati"
        If System.IO.File.Exists(chk) Then
            MsgBox("Questa DD Type è già in uso (files già presenti). Impossibile procedere", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Attenzione")
            DaisyChain = (-1)
            Show()
            Exit Function
        End If
        Dim tipoAzienda = AppState.ClientNote
        Dim Tdir = AppState.ClientCode & AppState.ClientRegion & Trim(SiglaAZD) & "\"
        DDAppoggio = Trim(DDAppoggio)
        If Not IO.Directory.Exists(Tdir) Then MkDir(Tdir)
        chk = AppState.ClientCode & AppState.ClientRegion & AppState.ReportSourceText & tipoAzienda & "\DATI\"
        ' The second check looks for an existing Dati folder for this code inside the target
        ' company folder.
        chk = Tdir & "Dati\" & AppState.ReportSourceText & DDAppoggio & "\"
        If System.IO.Directory.Exists(chk) Then
            MsgBox("Questa DD Type è già in uso (directory già presente). Impossibile procedere.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Attenzione")
            Return -1
        End If
        Dim RsiDir As String = Tdir & "Rsi\"
        If Not IO.Directory.Exists(RsiDir) Then MkDir(RsiDir)
        RsiDir = Tdir & "Rsi\" & DDAppoggio
        If Not IO.Directory.Exists(RsiDir) Then MkDir(RsiDir)
        ' A profile deployment failure stops the run before any AppState value has been changed,
        ' so there is nothing to restore.
        If FileDeployer.DeployProfileFiles(G2Azienda, SiglaAZD, tipoAzienda, DDAppoggio,, Tdir) = -1 Then sx_CloseAll() : Return -1
        ' Session values saved here are restored by RestoreSession. bSwitched tells the error
        ' handler that a restore is needed from this point on.
        Dim OldAppDir = AppState.SpacerTwenty
        Dim bOldAppDir = AppState.ClientNote
        Dim bOldFileIni = AppState.CurrentFile
        bSwitched = True
        AppState.ClientNote = DDAppoggio
        AppState.ArchiveKey = AppState.ClientNote
        AppState.SpacerTwenty = Trim(SiglaAZD) & ""
        FileSetup.rll_setfile()
        AppState.StatusCode = 0
        Call LicenseVerifier.RunProcess("", False, False, False)
        Call DatabaseMaintenance.RegenerateIndexedTables()
        System.Windows.Forms.Application.DoEvents()
        If Not BatchRunner.RunUnorderedBatch("Reg", True) Then
            sx_CloseAll()
            RestoreSession(OldAppDir, bOldAppDir, bOldFileIni)
            Return -1
        End If
        sx_Go(2)
        Dim Descr As String
        Dim NNumero As String
        NNumero = sx_GetString("Reg_NNumero").Trim
        sx_Go(1)
        sx_Replace("Reg_AZSigla", 1024, ByteConverter.ToDefaultBytes(UCase(SiglaAZD)))
        sx_Replace("Reg_AZDescri", 1024, ByteConverter.ToDefaultBytes(UCase(DescrAZD)))
        sx_PutDouble("Reg_MMD", 0.0#)
        sx_Replace("Reg_TDBilancio", 1024, ByteConverter.ToDefaultBytes(AppState.CurrentDateTimeText))
        ' Year part plus one, kept after the first six characters; "31/12/2023" becomes
        ' "31/12/2024", because + binds tighter than &.
        Dim A = Mid(AppState.CurrencyCode, 1, 6) & Val(Mid(AppState.CurrencyCode, 7, 4)) + 1
        Dim B = Mid(AppState.CurrencySymbol, 1, 6) & Val(Mid(AppState.CurrencySymbol, 7, 4)) + 1
        sx_Commit()
        ' With UnitOfMeasure "0" the start is the day after CurrencySymbol and the end is twelve
        ' months after it; "31/12/2023" gives "01/01/2024" and "31/12/2024".
        If AppState.UnitOfMeasure = "0" Then
            Dim tstD As DateTime = DateAdd(DateInterval.Day, 1, CDate(AppState.CurrencySymbol))
            Dim tstR As DateTime = DateAdd(DateInterval.Month, 12, CDate(AppState.CurrencySymbol))
            A = tstD.Day.ToString("00") & "/" & tstD.Month.ToString("00") & "/" & tstD.Year.ToString("0000")
            B = tstR.Day.ToString("00") & "/" & tstR.Month.ToString("00") & "/" & tstR.Year.ToString("0000")
        End If
        sx_Replace("Reg_DATAI", 1024, ByteConverter.ToDefaultBytes(A))
        sx_Replace("Reg_RDATAI", 1024, ByteConverter.ToDefaultBytes(B))
        sx_Commit()
        ' ClientNote now holds the new code, so "24" is above 13: UlOK is cleared and inventory
        ' tracking is turned on.
        If Val(AppState.ClientNote) > 13.0# Then sx_Replace("Reg_UlOK", 1024, ByteConverter.ToDefaultBytes(Chr(0))) : AppState.IsInventoryTracked = True
        sx_Commit()
        Dim o As String = sx_GetString("Iva_NREG").Trim
        ' The number read from the second record is written back only when it is nonzero and
        ' Iva_NREG differs from CurrencySymbol.
        If o <> AppState.CurrencySymbol And Val(NNumero) <> 0 Then
            sx_Replace("Reg_NNumero", 1024, ByteConverter.ToDefaultBytes(NNumero))
        End If
        sx_Replace("Iva_NREG", 1024, ByteConverter.ToDefaultBytes(B))
        sx_Commit()
        sx_Close()
        Application.DoEvents()

        ' tipoAzienda holds the ClientNote from before the switch. When it matches characters 9-10
        ' of CurrentDateTimeText, the four characters from position 7 become the description.
        If tipoAzienda = Mid(AppState.CurrentDateTimeText, 9, 2) Then
            Descr = Mid(AppState.CurrentDateTimeText, 7, 4)
        Else
            Descr = "DD" & tipoAzienda
        End If
        ' A second open of the Reg table stamps it with the saved company identity and zeroes its
        ' amounts and closure flags.
        BatchRunner.OpenReportAmountColumnTable("Reg", True)
        sx_Go(1)
        sx_PutDouble("Reg_DARE", 0.0#)
        sx_PutDouble("Reg_CAVERE", 0.0#)
        sx_PutDouble("Reg_DARE1", 0.0#)
        sx_PutDouble("Reg_CAVERE1", 0.0#)
        sx_Replace("Reg_AZNumero", 1024, ByteConverter.ToDefaultBytes(AppState.CurrencySymbol))
        sx_Replace("Reg_AZSigla", 1024, ByteConverter.ToDefaultBytes(G2Azienda))
        sx_Replace("Reg_AZDescri", 1024, ByteConverter.ToDefaultBytes(Descr))
        sx_Replace("REG_CHIUSO", 1024, ByteConverter.ToDefaultBytes(Chr(0)))
        sx_Replace("Reg_CHIUSO1", 1024, ByteConverter.ToDefaultBytes(Chr(0)))

        sx_Commit()


        I = 1

        ' Clears Reg_COL1 to Reg_COL4 and Reg_COL11 to Reg_COL14.
        While I <= 4
            seq = "Reg_COL" & Trim(CStr(I))
            sx_Replace(seq, 1024, ByteConverter.ToDefaultBytes(Chr(0)))
            seq = "Reg_COL1" & Trim(CStr(I))
            sx_Replace(seq, 1024, ByteConverter.ToDefaultBytes(Chr(0)))
            I = I + 1
        End While

        sx_Replace("REG_COMPET", 1024, ByteConverter.ToDefaultBytes(Chr(0)))
        sx_Close()
        ' The period record and the path reinitialisation run while the new year is still active,
        ' and the old session comes back only afterwards.
        AddPeriodRecord()
        Stato = 0
        Bootstrapper.InitializePaths()
        RestoreSession(OldAppDir, bOldAppDir, bOldFileIni)
        DaisyChain = 0
        Me.Show()
        MsgBox("Set Bilanci anno dati " & txtAnno.Text & " aperto correttamente.", MsgBoxStyle.Information, "Attenzione")
        Exit Function
' sx_CloseAll releases whatever was open when the error occurred, before the session is restored
' and the form is shown again.
errori:
        sx_CloseAll()
        If bSwitched Then RestoreSession(OldAppDir, bOldAppDir, bOldFileIni)
        Me.Show()
        MsgBox("Errore durante la inserimento dell'annualità : " & Err.Description, MsgBoxStyle.OkOnly, "Errore")
        DaisyChain = (-1)

    End Function

    ' Puts back the session values saved by DaisyChain before it switched to the new year.
    Private Sub RestoreSession(OldAppDir As String, bOldAppDir As String, bOldFileIni As String)
        AppState.SpacerTwenty = OldAppDir
        AppState.ClientNote = bOldAppDir
        AppState.ArchiveKey = AppState.ClientNote
        AppState.CurrentFile = bOldFileIni
        ' rll_setfile runs only when a file name was saved, so an empty saved name leaves file
        ' setup untouched.
        If Len(Trim(AppState.CurrentFile)) > 0 Then
            FileSetup.rll_setfile()
        End If
    End Sub

    ''' <summary>
    ''' Appends the next numbered m2m record, dated January 1 of the year after the one in
    ''' CurrencySymbol.
    ''' </summary>
    Private Sub AddPeriodRecord()
        BatchRunner.WaitForTertiaryUse("m2m")
        Dim areaM2M As String
        areaM2M = AppHelpers.NextCodeNumber()
        sx_Select(BatchRunner.Setting97)
        sx_SetOrder(sx_TagArea("t1"))
        ' Last record in tag t1 order gives the highest m2m_Conto. An empty table starts from "0",
        ' so the first record is "0001", and "0007" is followed by "0008".
        sx_GoBottom()
        Dim ultimo As String
        If sx_Eof() Then
            ultimo = "0"
        Else
            ultimo = sx_GetString("m2m_Conto").Trim
        End If
        Dim Datasc As String
        Dim DataRif As String
        Datasc = "01/01/" & (Val(Mid(AppState.CurrencySymbol, 7, 4)) + 1).ToString("0000")
        DataRif = (Val(ultimo) + 1).ToString("0000")
        Dim G4 As String
        Dim G2 As String
        ' Reorders dd/mm/yyyy into yyyymmdd, e.g. "01/01/2024" becomes "20240101".
        G4 = Mid(Datasc, 7, 4) & Mid(Datasc, 4, 2) & Mid(Datasc, 1, 2)
        G2 = "201503"
        ' Built from literals only, so m2m_DataIns gets the same text on every run.
        G2 = Mid(G2, 1, 2) & "02" & Mid(G2, 4, 2)

        Dim Gruppo As String
        Gruppo = "01"
        Dim Descr As String
        Descr = Space(50)
        Descr = Mid(Descr, 1, 50)
        Dim Desc10 As String
        Desc10 = Space(10)
        Desc10 = Mid(Desc10, 1, 10)
        Dim Gruppo2 As String
        Gruppo2 = Space(10)
        Gruppo2 = Mid(Gruppo2, 1, 10)
        Dim TipoP As String
        TipoP = "Q"
        sx_AppendBlank()
        sx_Replace("m2m_Conto", 1024, ByteConverter.ToDefaultBytes(DataRif))
        sx_Replace("m2m_DaData", 1024, ByteConverter.ToDefaultBytes(G4))
        sx_Replace("m2m_DataIns", 1024, ByteConverter.ToDefaultBytes(G2))
        sx_Replace("m2m_NumOrd", 1024, ByteConverter.ToDefaultBytes(Desc10))
        sx_Replace("m2m_Ragione", 1024, ByteConverter.ToDefaultBytes(Descr))
        sx_Replace("m2m_RagSoc", 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace("m2m_Segno", 1024, ByteConverter.ToDefaultBytes(Gruppo))
        sx_Replace("m2m_tpAttiv", 1024, ByteConverter.ToDefaultBytes(Gruppo2))
        sx_Replace("m2m_Divisa", 1024, ByteConverter.ToDefaultBytes(TipoP))
        sx_Commit()
        sx_Close()
    End Sub

    Private Sub cmdAnnulla_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAnnulla.Click
        ' As an MDI child the form first sends the main menu back to its home area, then closes.
        If MdiParent IsNot Nothing Then
            CType(MdiParent, frm__MainMenu).btnHome_ClickButtonArea(Nothing, Nothing)
            Me.Close()
        Else
            Me.Close()
        End If
    End Sub

    Private Sub cmdok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OkBtn.Click
        Dim tmp As Integer
        tmp = DaisyChain()

        ' Any nonzero result leaves the form open and visible so the user can change the code and
        ' retry.
        If tmp = 0 Then
            If MdiParent IsNot Nothing Then
                CType(MdiParent, frm__MainMenu).btnHome_ClickButtonArea(Nothing, Nothing)
                Me.Close()
            Else
                Me.Close()
            End If
        Else
            Me.Show()
        End If
    End Sub

    Private Sub NumberingForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.F10 Then
            cmdok_Click(OkBtn, New System.EventArgs())
            KeyCode = 0
        End If
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            cmdAnnulla_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub NumberingForm_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Keys.Y - Keys.A + Asc("a") is 89 - 65 + 97 = 121, so a lowercase "y" acts as OK.
        If KeyAscii = System.Windows.Forms.Keys.Y - System.Windows.Forms.Keys.A + Asc("a") Then
            cmdok_Click(OkBtn, New System.EventArgs())
            KeyAscii = 0
        End If
        If KeyAscii = 27 Then
            cmdAnnulla_Click(Nothing, Nothing)
        Else
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        ' A zeroed key code marks the press as handled, so the character never reaches the focused
        ' text box.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtAnno_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtAnno.Validating
        ' Val stops at the first letter, so "DD24" gives 0 and is replaced by oldDDses, while "24"
        ' becomes "0024".
        txtAnno.Text = Val(txtAnno.Text).ToString("0000")
        If Val(txtAnno.Text) = 0 Then
            txtAnno.Text = oldDDses
        End If
    End Sub

End Class
End Namespace
