' Scans the client data folder for company subfolders and decides, for each one, which monthly
' data file to use: the current, previous or next month. It then fills FlexGrid with one cell per
' accepted company, colored by its description and status. The steps share local arrays:
' ElencoMesi3azi holds scanned folder names, RigheElencoMesi and ElencoMesi3 hold accepted
' "name.month" keys and descriptions in parallel, and ElencoMesi merges them after sorting. Each
' data file is read through Data.BatchRunner.TryOpenUniqueFile, then Apollo sx_Go(1), field reads
' and sx_Close, and a successful open is closed before another file is opened. When no company
' qualifies, a choice dialog lets the user change settings and the scan restarts.
Imports System.Runtime.InteropServices
Imports System.IO.Compression
Imports System.Data.SqlClient
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel.Tables
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip
Imports Licensing.Net.Client
Imports DocumentoCommerciale
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports GemBox.Email
Imports RestSharp
Imports Newtonsoft.Json

Namespace Associations
    Partial Friend Class MainForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Runs the whole load in order: background image, folder scan, period choice per company,
        ''' fallback dialog when nothing qualifies, then grid fill; _displayMode is 0 while this
        ''' runs and 1 once the grid is filled.
        ''' </summary>
        Private Sub ImportFiles()
            Dim ColonneTot As Integer
            Dim AziCorrente As Integer
            Dim MeseCella As String
            Dim varea2 As String
            Dim f As Integer
            Dim Conta As Integer
            Dim intcolonne As Integer
            Dim TestoToponimo As String = ""
            Dim CapToponimo As String = ""
            ' Every runtime error jumps to Errore, which resumes at the statement after the
            ' failing one, so a failing step is skipped and execution continues with whatever
            ' values are already set.
            On Error GoTo Errore

            Dim PercorsoFile As String
            Dim NomeAzi As String
            Dim posca As Integer
            Dim TotDir As Integer
            Dim MeseAnt As String
            Dim StatoAzi As String
            Dim Esito As Integer
            Dim OkPeriodo As Integer
            Dim NomeFilePrec As String
            Dim mese_prec As String
            Dim DataFile As String
            Dim az7 As Integer
            Dim NomeFile As String
            Dim mese As String
            Dim Neg As Boolean
            Dim Direc As String
            Dim Maschera As String
            ' Rows start at 1: column 0 holds the sorted "name.month" key, column 1 the status
            ' code derived from two fields of the data file, and column 2 the company description.
            Dim ElencoMesi(1000, 2) As String ' matrice per inserire i risultati del calcolo
            Dim CheckAzi As Short
            Dim Indice As Short
            ' Indica l'indice della matrice dove inserire il periodo in elaborazione
            Dim Risposta As Integer
            ' RigheElencoMesi and ElencoMesi3 are written at the same index for each accepted
            ' company; ElencoMesi3azi holds scanned folder names at 1..l; all three have room for
            ' 1000 entries.
            Dim RigheElencoMesi(1000) As String
            Dim ElencoMesi3(1000) As String
            Dim ElencoMesi3azi(1000) As String
            _exitState = 0
            Dim l As Integer
            ' The path joins client code, region, the four-digit year at characters 7-10 of
            ' CurrentDateTimeText and a resource suffix; the image is loaded only when that file
            ' exists.
            Dim stipath As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4) & Resources2.StringTable.GetString2(477956)
            Dim OkRag As Integer
            Dim AziOk As Integer
            Dim righe As Integer
            If System.IO.File.Exists(stipath) Then
                ' Image.FromStream needs its stream to stay open for the life of the image, so the
                ' stream is not disposed here.
                Dim stream As New System.IO.FileStream(stipath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                _backgroundImage = System.Drawing.Image.FromStream(stream)
            End If

            ' The checkbox is shown only for years 2009 to 2016, taken from characters 7-10 of
            ' CurrentDateTimeText.
            If Val(Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)) > 2008 And
                Val(Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)) < 2017 Then
                chkXBRL.Visible = True
            Else
                chkXBRL.Visible = False
            End If

            Dim Descrizione As String
            Dim Messaggio As String
' Restart point after the choice dialog: resets the display mode, the frame caption and the
' counters for the special company before rescanning.
Modificata:
            _displayMode = 0
            Frame1.Text = "Contabilità " & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)
            OkRag = 0
            AziOk = 0
            righe = 0
' Restart point that rescans the folders but does not reset OkRag, AziOk and righe, which are only
' reset at Modificata.
ModoTerzaLiv:
            FlexGrid.Clear()
            Maschera = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Resources2.StringTable.GetString2(314112)
            ' Dir with vbDirectory returns the first matching entry; each later Dir() call returns
            ' the next one until an empty string ends the loop.
            Direc = Dir(Maschera, vbDirectory)
            l = 0
            Do While Direc <> ""
                Direc = Direc.Trim
                If Direc <> "." And Direc <> ".." Then
                    Dim Att As Integer = 0
                    ' An entry counts as a company only if it contains a Datigen.cf2 subdirectory;
                    ' when that path is missing GetAttr raises an error, the handler skips the
                    ' assignment and Att stays 0.
                    Att = GetAttr(SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Direc & "\Datigen.cf2")
                    If (Att And vbDirectory) = (vbDirectory) Then
                        Neg = True
                        ' righe counts every folder with the subdirectory, including names too
                        ' long to list, and is used later by the messages about available
                        ' companies.
                        righe = righe + 1
                        ' Names over 12 characters are counted but not listed; the grid fill also
                        ' rejects names over 12.
                        If Len(Direc) > 12 Then
                            Neg = False
                        End If
                        If Neg Then
                            l = l + 1
                            ElencoMesi3azi(l) = Direc
                            If Direc.EndsWith("\Datigen.cf2") Then
                                ElencoMesi3azi(l) = Direc.Substring(0, Direc.Length - 2)
                            End If
                            ' The special company folder is xdr under the "Trasferimento Dati"
                            ' document type and xdt otherwise; OkRag keeps its list index and
                            ' AziOk flags that it was found.
                            If Activation.LicenseChecks.DocumentType = "Trasferimento Dati" Then
                                If Trim(UCase(Direc)) = Trim(UCase("xdr")) Then
                                    OkRag = l
                                    AziOk = 1
                                End If
                            Else
                                If Trim(UCase(Direc)) = Trim(UCase("xdt")) Then
                                    OkRag = l
                                    AziOk = 1
                                End If
                            End If
                        End If
                    End If
                End If
                Direc = Dir()
            Loop
            ' The special folder counts only if it already has this month's data file; otherwise
            ' AziOk drops back to 0 while OkRag keeps its index.
            If AziOk = 1 Then
                mese = Mid(SessionState.AppState.CurrentDateTimeText, 9, 2)
                ' File names follow root, folder, \Datigen.cf2, ReportBodyText, two-character
                ' month and .cf2; the month comes from characters 9-10 of CurrentDateTimeText.
                NomeFile = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(ElencoMesi3azi(OkRag)) & "\Datigen.cf2" & SessionState.AppState.ReportBodyText & mese & ".cf2"
                If Not System.IO.File.Exists(NomeFile) Then
                    AziOk = 0
                End If
            End If
            ' The special folder does not count toward MaxCompanies; when the others exceed it, a
            ' warning is shown and the special entry is copied into slot MaxCompanies + 1,
            ' replacing the folder in that slot.
            If l - AziOk > SessionState.AppState.MaxCompanies Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(696266) & Str(SessionState.AppState.MaxCompanies) & Resources2.StringTable.GetString2(696544) & Str(SessionState.AppState.MaxCompanies) & Resources2.StringTable.GetString2(696644), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                If AziOk = 1 Then
                    ElencoMesi3azi(SessionState.AppState.MaxCompanies + 1) = ElencoMesi3azi(OkRag)
                End If
            End If
            az7 = 1
            Indice = 1
            ' DataFile keeps the session date text for the IsValidCode checks in each period test.
            DataFile = SessionState.AppState.CurrentDateTimeText
            Do
                If Trim(ElencoMesi3azi(az7)) <> "" Then
                    Descrizione = "Associazioni"
                    mese = Mid(SessionState.AppState.CurrentDateTimeText, 9, 2)
                    ' Plain subtraction before formatting: month 05 gives 4, month 01 gives 0.
                    mese_prec = (Val(mese) - 1).ToString(Resources2.StringTable.GetString2(498))
                    NomeFile = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(ElencoMesi3azi(az7)) & "\Datigen.cf2" & SessionState.AppState.ReportBodyText & mese & ".cf2"
                    NomeFilePrec = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(ElencoMesi3azi(az7)) & "\Datigen.cf2" & SessionState.AppState.ReportBodyText & mese_prec & ".cf2"
                    OkPeriodo = 0
                    ' ActionMode is preset to this resource value so that the fallback below still
                    ' runs when the current-month file is missing.
                    SessionState.AppState.ActionMode = Resources2.StringTable.GetString2(360)
                    If System.IO.File.Exists(NomeFile) Then
                        ' A zero result means the file could not be opened, and the application is
                        ' shut down.
                        Esito = Data.BatchRunner.TryOpenUniqueFile(NomeFile, "", Resources2.StringTable.GetString2(396))
                        If Esito = 0 Then
                            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(265868) & NomeFile, MsgBoxStyle.Exclamation, "")
                            Apollo.ApolloAPI.sx_CloseAll()
                            AmountTools.AppHelpers.ExitApplication(False, "Fine")
                            End
                        End If
                        ' Reads the first record: period date, current date, action mode and
                        ' description, which replaces the "Associazioni" default.
                        Apollo.ApolloAPI.sx_Go(1)
                        SessionState.AppState.AlternatePeriodText = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(425362)).Trim
                        SessionState.AppState.CurrentDate = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(425384)).Trim
                        SessionState.AppState.ActionMode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(425242)).Trim
                        Descrizione = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251364))
                        Apollo.ApolloAPI.sx_Close()
                        ' The current month is accepted when the record's period month, characters
                        ' 9-10, equals the session month: 05 against 05 passes, 04 against 05
                        ' leaves OkPeriodo 0. It is accepted outright when the mode differs from
                        ' the preset value or either date is invalid.
                        If SessionState.AppState.ActionMode = Resources2.StringTable.GetString2(360) And IsDate(SessionState.AppState.AlternatePeriodText) And IsDate(SessionState.AppState.CurrentDate) Then
                            If IsDate(SessionState.AppState.AlternatePeriodText) And AmountTools.AppHelpers.IsValidCode(DataFile) Then
                                If Val(Mid(SessionState.AppState.AlternatePeriodText, 9, 2)) = Val(mese) Then
                                    OkPeriodo = 1
                                End If
                            End If
                        Else
                            OkPeriodo = 1
                        End If
                    End If
                    ' First fallback: the previous month's file, accepted only if its own period
                    ' month equals that previous month; a mismatch is reported with the record's
                    ' dates.
                    If OkPeriodo = 0 And SessionState.AppState.ActionMode = Resources2.StringTable.GetString2(360) Then
                        mese = (Val(Mid(SessionState.AppState.CurrentDateTimeText, 9, 2)) - 1).ToString(Resources2.StringTable.GetString2(498))
                        NomeFile = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(ElencoMesi3azi(az7)) & "\Datigen.cf2" & SessionState.AppState.ReportBodyText & mese & ".cf2"
                        If ElencoMesi3azi(az7) IsNot Nothing AndAlso System.IO.File.Exists(NomeFile) Then
                            Esito = Data.BatchRunner.TryOpenUniqueFile(NomeFile, "", Resources2.StringTable.GetString2(396))
                            If Esito > 0 Then
                                Apollo.ApolloAPI.sx_Go(1)
                                SessionState.AppState.AlternatePeriodText = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(425362)).Trim
                                SessionState.AppState.CurrentDate = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(425384)).Trim
                                SessionState.AppState.ActionMode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(425242)).Trim
                                Descrizione = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251364))
                                Apollo.ApolloAPI.sx_Close()
                                If IsDate(SessionState.AppState.AlternatePeriodText) And AmountTools.AppHelpers.IsValidCode(DataFile) Then
                                    If Not (Val(Mid(SessionState.AppState.AlternatePeriodText, 9, 2)) = Val(mese)) Then
                                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(696892) & Trim(ElencoMesi3azi(az7)) & Resources2.StringTable.GetString2(696964) & SessionState.AppState.AlternatePeriodText & Resources2.StringTable.GetString2(684) & SessionState.AppState.CurrentDate & Resources2.StringTable.GetString2(697152) & mese & Resources2.StringTable.GetString2(697240) & Mid(SessionState.AppState.AlternatePeriodText, 7, 4), MsgBoxStyle.OkOnly, Resources2.StringTable.GetString2(1720))
                                    Else
                                        OkPeriodo = 1
                                    End If
                                End If
                            End If
                        End If
                        ' Second fallback: next month's file, accepted whenever its period date is
                        ' valid, without a month comparison; month 12 becomes 13 here.
                        If OkPeriodo = 0 Then
                            mese = (Val(Mid(SessionState.AppState.CurrentDateTimeText, 9, 2)) + 1).ToString(Resources2.StringTable.GetString2(498))
                            NomeFile = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(ElencoMesi3azi(az7)) & "\Datigen.cf2" & SessionState.AppState.ReportBodyText & mese & ".cf2"
                            If System.IO.File.Exists(NomeFile) Then
                                Esito = Data.BatchRunner.TryOpenUniqueFile(NomeFile, "", Resources2.StringTable.GetString2(396))
                                If Esito <> 0 Then
                                    Apollo.ApolloAPI.sx_Go(1)
                                    SessionState.AppState.AlternatePeriodText = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(425362)).Trim
                                    SessionState.AppState.CurrentDate = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(425384)).Trim
                                    Descrizione = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251364))
                                    Apollo.ApolloAPI.sx_Close()
                                    If IsDate(SessionState.AppState.AlternatePeriodText) And AmountTools.AppHelpers.IsValidCode(DataFile) Then
                                        OkPeriodo = 1
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' AziCorrente is reset for each company, so after the loop it only describes
                    ' the last company processed.
                    AziCorrente = 0
                    If OkPeriodo = 1 Then
                        ' mese now holds whichever month was accepted, so the file reopened here
                        ' is the chosen one.
                        NomeFile = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(ElencoMesi3azi(az7)) & "\Datigen.cf2" & SessionState.AppState.ReportBodyText & mese & ".cf2"
                        If System.IO.File.Exists(NomeFile) Then
                            Esito = Data.BatchRunner.TryOpenUniqueFile(NomeFile, "", Resources2.StringTable.GetString2(396))
                            ' A failed reopen shuts the application down, as in the first check.
                            If Esito = 0 Then
                                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(265868) & NomeFile, MsgBoxStyle.Exclamation, "")
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "Fine")
                            End If
                            Apollo.ApolloAPI.sx_Go(1)
                            ' The status field of the same record decides below whether the
                            ' company is listed.
                            StatoAzi = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(552558)).Trim
                            If AziOk = 1 Then
                                If Trim(ElencoMesi3azi(OkRag)) = Trim(ElencoMesi3azi(az7)) And Trim(ElencoMesi3azi(OkRag)) <> "" Then
                                    AziCorrente = 1
                                    ' Under the resource-690 document type, the special company's
                                    ' status is overwritten with the resource-396 value and
                                    ' committed after a notice, so it passes the filter below.
                                    If Activation.LicenseChecks.DocumentType = Resources2.StringTable.GetString2(690) Then
                                        If StatoAzi <> Resources2.StringTable.GetString2(396) Then
                                            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(697298), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(552558), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(396)))
                                            Apollo.ApolloAPI.sx_Commit()
                                            StatoAzi = Resources2.StringTable.GetString2(396)
                                        End If
                                    End If
                                End If
                            End If
                            Apollo.ApolloAPI.sx_Close()
                            ' Status filter: under document type 690 only companies whose status
                            ' equals the 396 value stay; under any other type exactly those are
                            ' dropped, so the two modes list complementary sets.
                            If Activation.LicenseChecks.DocumentType = Resources2.StringTable.GetString2(690) Then
                                If StatoAzi <> Resources2.StringTable.GetString2(396) Then
                                    OkPeriodo = 0
                                End If
                            Else
                                If StatoAzi = Resources2.StringTable.GetString2(396) Then
                                    OkPeriodo = 0
                                End If
                            End If
                        Else
                            ' The file for the chosen month is missing, so the company is skipped
                            ' with a warning.
                            OkPeriodo = 0
                            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(265868) & NomeFile, MsgBoxStyle.Exclamation, "")
                        End If
                    End If
                    ' Keys look like "abc.05", folder, dot and two-character month; the grid code
                    ' strips the last three characters to recover the folder name.
                    If OkPeriodo = 1 Then
                        ElencoMesi3(Indice) = Descrizione
                        RigheElencoMesi(Indice) = ElencoMesi3azi(az7) & "." & mese
                        Indice = Indice + 1
                    End If
                End If
                az7 = az7 + 1
            Loop Until az7 > l Or Indice > SessionState.AppState.MaxCompanies + AziOk
            mese = Mid(SessionState.AppState.CurrentDateTimeText, 9, 2)
            MeseAnt = (Val(mese) - 1).ToString(Resources2.StringTable.GetString2(498))
            ' From here l is the accepted count, no longer the number of scanned folders.
            TotDir = l
            l = Indice - 1
            ' No company qualified: warn when folders other than the special one exist, then offer
            ' choices.
            If l = 0 Then
                If righe - AziOk > 0 Then
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(552576) & UCase(SessionState.AppState.ClientCode) & Resources2.StringTable.GetString2(697540) & mese & Resources2.StringTable.GetString2(697620) & MeseAnt & Resources2.StringTable.GetString2(697708) & MeseAnt & Resources2.StringTable.GetString2(697796) & mese & Resources2.StringTable.GetString2(697866), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                End If
                Dim frmScelta As New ChoiceDialog.ChoiceDialogForm()
                frmScelta.ResetText()
                Messaggio = Resources2.StringTable.GetString2(698102)
                frmScelta.ShowMessage(Messaggio, 780, 5, 128, 20, Resources2.StringTable.GetString2(30576), Resources2.StringTable.GetString2(698148), Resources2.StringTable.GetString2(539104), Resources2.StringTable.GetString2(698190), Resources2.StringTable.GetString2(698216))
                frmScelta.ShowDialog(Me)
                Risposta = frmScelta.Result
                ' Choice 4 opens the date entry form, recomputes expiry dates and restarts the
                ' whole load from Modificata.
                If Risposta = 4 Then
                    Dim frmData As New DateEntry.DateEntryForm()
                    frmData.mskData.Text = SessionState.AppState.CurrentDateTimeText
                    frmData.ShowDialog()
                    frmData.Close()
                    ' ClientNote and ArchiveKey follow characters 9-10 of the new date only when
                    ' those characters changed.
                    If Mid(SessionState.AppState.CurrentDateTimeText, 9, 2) <> SessionState.AppState.ClientNote Then
                        SessionState.AppState.ClientNote = Mid(SessionState.AppState.CurrentDateTimeText, 9, 2)
                        SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
                    End If
                    Activation2.ActivationHelper.ComputeExpiryDates()
                    GoTo Modificata
                End If
                ' Results 5 and 27 close the application.
                If Risposta = 5 Or Risposta = 27 Then
                    AmountTools.AppHelpers.ExitApplication(False, "")
                    End
                End If
                ' Choices 1 to 3 open another form modally and then restart from Modificata.
                If Risposta = 1 Then
                    Me.Visible = False
                    Dim frmIva As New VatDeclarationForms.VatOptionsForm()
                    frmIva.ShowDialog()
                    GoTo Modificata
                End If
                If Risposta = 2 Then
                    Me.Visible = False
                    Dim frmArchivio As New ArchiveExtractor.MainForm()
                    frmArchivio.ShowDialog()
                    GoTo Modificata
                End If
                If Risposta = 3 Then
                    Dim frmDrive As New DriveSelection.DriveSelectionForm()
                    frmDrive.ShowDialog()
                    frmDrive.Close()
                    GoTo Modificata
                End If
                ' Any other result rescans from ModoTerzaLiv, keeping the counters from the
                ' previous pass.
                GoTo ModoTerzaLiv
            Else
                ' Shown only when the last company processed was the special one and it was the
                ' only folder with the subdirectory.
                If AziCorrente = 1 Then
                    If righe = 1 Then
                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(698232) & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4) & Resources2.StringTable.GetString2(698268) & Trim(ElencoMesi3azi(OkRag)) & Resources2.StringTable.GetString2(698360), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                    End If
                End If
            End If

            ' Marquee progress window shown while the data files are read for the grid.
            _hostWindow = New ProgressDialogs.ProgressForm()
            _hostWindow.labeltop.Text = Resources2.StringTable.GetString2(698508)
            _hostWindow.Text = Resources2.StringTable.GetString2(698542)
            _hostWindow.ProgressBar.Value = 1
            _hostWindow.ProgressBar.Maximum = 20
            _hostWindow.labelfondo.Text = ""
            _hostWindow.ProgressBar.Style = ProgressBarStyle.Marquee
            _hostWindow.Show()
            _hostWindow.Refresh()
            ' The unsorted copy keeps original positions so each sorted key can find its
            ' description in ElencoMesi3 through Array.IndexOf; with duplicate keys the first
            ' match wins.
            Dim RigheNonOrdinate() As String = CType(RigheElencoMesi.Clone(), String())
            ' Sorting the keys orders the grid cells by folder name, then month.
            Reports.Export.ExportTasks.QuickSortRows(RigheElencoMesi, 0, l)
            For Indice = 1 To l
                RigheElencoMesi(Indice) = Trim(RigheElencoMesi(Indice))
                mese = QuickMastro.DateFormatter.Right(RigheElencoMesi(Indice), 2)
                ElencoMesi(Indice, 0) = RigheElencoMesi(Indice)
                ElencoMesi(Indice, 2) = ElencoMesi3(Array.IndexOf(RigheNonOrdinate, RigheElencoMesi(Indice)))
                posca = Len(RigheElencoMesi(Indice))
                ' For "abc.05" the length is 6, so Mid takes 3 characters and NomeAzi is "abc".
                NomeAzi = Mid(RigheElencoMesi(Indice), 1, posca - 3)
                PercorsoFile = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & NomeAzi & "\Datigen.cf2" & SessionState.AppState.ReportBodyText & mese & ".cf2"
                ' Reopens the chosen month's file only to read the two fields that set the status
                ' code.
                CheckAzi = Data.BatchRunner.TryOpenUniqueFile(PercorsoFile, "", Resources2.StringTable.GetString2(396))
                If CheckAzi = 0 Then
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(265868) & PercorsoFile, MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                Else
                    Apollo.ApolloAPI.sx_Go(1)
                    CapToponimo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(265202))
                    TestoToponimo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(265218))
                End If
                ' If the open failed, CapToponimo and TestoToponimo keep the previous row's
                ' values, because they are declared outside the loop.
                Apollo.ApolloAPI.sx_Close()
                ' Status code: the 314376 value when the first field differs from the 480 value,
                ' else the 450 value when the second field differs, else the 480 default; only its
                ' first character reaches the grid.
                ElencoMesi(Indice, 1) = Resources2.StringTable.GetString2(480)
                If CapToponimo <> Resources2.StringTable.GetString2(480) Then
                    ElencoMesi(Indice, 1) = Resources2.StringTable.GetString2(314376)
                Else
                    If TestoToponimo <> Resources2.StringTable.GetString2(480) Then
                        ElencoMesi(Indice, 1) = Resources2.StringTable.GetString2(450)
                    End If
                End If
            Next

            ' Column count is Int(l/12) + 1 for any nonzero l: 25 entries give 2 + 1 = 3 and Cols
            ' = 4; cells are filled 13 per column, top to bottom.
            intcolonne = Int(l / 12)
            If (l / 13) <> 0 Then
                ColonneTot = intcolonne + 1
            End If

            FlexGrid.RowCount = 13
            FlexGrid.Cols = ColonneTot + 1

            Conta = 1

            ' Conta walks ElencoMesi from 1 to l across the columns; cells past the last entry
            ' stay empty.
            For f = 0 To ColonneTot
                FlexGrid.ColAlignment(f) = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
                FlexGrid.ColWidth(f) = 160
                For Indice = 0 To 12
                    If Conta > l Then
                    Else
                        ' The key is split back into folder name and month, the last two
                        ' characters.
                        varea2 = Trim(ElencoMesi(Conta, 0))
                        posca = Len(varea2)
                        MeseCella = QuickMastro.DateFormatter.Right(varea2, 2)
                        varea2 = Mid(varea2 & Space(3), 1, posca - 3)

                        If (varea2 <> "") Then
                            ' A name over 12 characters is reported and the application is shut
                            ' down.
                            If Len(varea2) > 12 Then
                                QuickMastro.MsgBoxOverrides.MsgBox("Ragioneria errata: " & varea2, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                                AmountTools.AppHelpers.ExitApplication(False, "Fine")
                            Else
                                ' The cell shows the name minus its last four characters, padded
                                ' to 11, then the status initial, a resource separator and the
                                ' month; an 8-character name shows 4 letters and 7 spaces.
                                ' Math.Max keeps names under four characters from going negative.
                                posca = Math.Max(Len(varea2) - 4, 0)
                                With FlexGrid
                                    .TextMatrix(Indice, f) = UCase(Mid(varea2, 1, posca) & Space(11 - posca)) _
                                        & Mid(ElencoMesi(Conta, 1), 1, 1) & Resources2.StringTable.GetString2(480) & MeseCella
                                End With
                                ' The background marks companies whose status is the 314376 value.
                                If ElencoMesi(Conta, 1) = Resources2.StringTable.GetString2(314376) Then
                                    FlexGrid.CellBack(Indice, f, Indice, f) = System.Drawing.ColorTranslator.FromOle(RGB(243, 200, 200))
                                End If
                                ' The text color follows the description read from the data file;
                                ' descriptions not listed keep the default color.
                                If ElencoMesi(Conta, 2) = "Collegio Zonale" Or ElencoMesi(Conta, 2) = "Collegio Zonale F" Then
                                    FlexGrid.CellFore(Indice, f, Indice, f) = System.Drawing.Color.Red
                                End If
                                If ElencoMesi(Conta, 2) = "Organismo Periferico" Then
                                    FlexGrid.CellFore(Indice, f, Indice, f) = System.Drawing.Color.Purple
                                End If
                                If ElencoMesi(Conta, 2) = "Associazioni" Or
                                        ElencoMesi(Conta, 2) = "Associazioni F" Then
                                    FlexGrid.CellFore(Indice, f, Indice, f) = System.Drawing.Color.RoyalBlue
                                End If
                                If ElencoMesi(Conta, 2) = "Associazione Professionale" Then
                                    FlexGrid.CellFore(Indice, f, Indice, f) = System.Drawing.Color.DarkGreen
                                End If
                            End If
                            ' Conta advances only when a name was placed, so an empty name does
                            ' not use up an entry.
                            Conta = Conta + 1
                        End If
                    End If
                Next
            Next

            ' Set before LoadSelectedPeriod runs, marking the grid as filled.
            _displayMode = 1

            _hostWindow.Close()
            ' Called like an event handler with the grid as sender, before the selection moves to
            ' the top-left cell.
            LoadSelectedPeriod(FlexGrid, New System.EventArgs())
            FlexGrid.Row = 0
            FlexGrid.Col = 0

            StatusBarSelAzi.Items(1).Text = "Azienda in gestione:" & UCase(SessionState.AppState.ClientCode)
            lblAssociazioni.ForeColor = System.Drawing.Color.White
            lblDitta.ForeColor = System.Drawing.Color.White
            lblProfessionisti.ForeColor = System.Drawing.Color.White
            ' Shows the data folder in use, as returned by GetDataFolder, with the resource
            ' separator appended.
            LabelUIDPATH.Text = "Data Folder in uso: " & AmountTools.AppHelpers.GetDataFolder() & Resources2.StringTable.GetString2(480)

            Exit Sub

Errore:
            ' Resume Next goes back to the statement after the one that failed, so any error here
            ' lets the method carry on.
            Resume Next
        End Sub
    End Class
End Namespace
