' Exports a financial report as XBRL in one of three modes: "BILANCIO", "NOTA INTEGRATIVA" or
' "DECLARATIVI". ExportReport maps the mode to a support-file path in SessionState. If that file
' is absent, it checks prerequisites, loads grid data and collects company details through
' CompanyInfoForm into this form's fields. It then calls PrepareWorkbook. PrepareWorkbook copies
' the mode's REF_*.xml template to the support path when needed, opens it through a COM object
' fetched by CallByName, and runs the mode's rewrite and build steps, which share the _com* fields
' it sets.
Imports System.IO
Imports RalveTra
Imports Resources2

Namespace FinancialStatements
Partial Friend Class XbrlExportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' T starts at 0 and changes only through the dialog, so PrepareWorkbook still runs when the
    ''' support file already exists.
    ''' </summary>
    Private Sub ExportReport()
        Dim supportFile As String
        Dim ret As String, c As String
        Dim I As Integer

        ' When IsFieldEditable returns False the export ends without any message.
        If Activation.LicenseChecks.IsFieldEditable(StringTable.GetString2(733432), False) Then

            ' The three mode checks are separate Ifs, so any other ExportMode leaves supportFile
            ' unset.
            If ExportMode = "BILANCIO" Then supportFile = SessionState.AppState.MessageBoxTitle
            If ExportMode = "NOTA INTEGRATIVA" Then supportFile = SessionState.AppState.WindowCaption
            If ExportMode = "DECLARATIVI" Then supportFile = SessionState.AppState.ErrorDialogTitle
            Dim T = 0
            ' Dir returns an empty string when no file matches supportFile.
            ret = Dir(supportFile)
            ' ret is read before PrepareWorkbook, so the closing message reports success only
            ' when the support file was missing and PrepareWorkbook built it afresh.
            If ret = "" Then
                ' Each prerequisite check is compared with the same string-table entry; a match
                ' shows a message and abandons the export before any grid data is loaded.
                If DataMaintenance.DatabaseMaintenance.ReadStoredValue() = StringTable.GetString2(106) Then
                    MsgBox("FILE DI SUPPORTO PER XBRL MANCANTE - RiMetterlo in SUPPORTO o contattare l'assistenza", vbInformation, StringTable.GetString2(1720))
                    Exit Sub
                End If
                If DataMaintenance.DatabaseMaintenance.CheckRecordWithCount() = StringTable.GetString2(106) Then
                    MsgBox(StringTable.GetString2(733690), vbCritical, StringTable.GetString2(1720))
                    Exit Sub
                End If
                If DataMaintenance.DatabaseMaintenance.CheckCategoryAccess() = StringTable.GetString2(106) Then
                    MsgBox("TEMPLATE XBRL OUT MANCANTI - RiMetterlo in SUPPORTO o contattare l'assistenza", vbCritical, StringTable.GetString2(1720))
                    Exit Sub
                End If
                ' LoadGridData fills _gridData for the mode. In BILANCIO and NOTA INTEGRATIVA
                ' modes, c then holds the table list handed to the dialog; in DECLARATIVI mode c
                ' stays unset.
                DecimalText.DecimalFormatter.LoadGridData(FlexPrint, _gridData, ExportMode)
                If ExportMode = "BILANCIO" Then c = DecimalText.DecimalFormatter.BuildBalanceTableList(_gridData, FlexPrint)
                If ExportMode = "NOTA INTEGRATIVA" Then c = DecimalText.DecimalFormatter.BuildNotesTableList(_gridData, flexOrdinario)
                If ExportMode = "DECLARATIVI" Then
                    ' Blanks columns 1 and 2 of rows 1 to the upper bound of the first dimension;
                    ' row 0 is left as it is.
                    For I = 1 To UBound(_gridData)
                        _gridData(I, 1) = ""
                        _gridData(I, 2) = ""
                    Next I
                End If

                ' ShowDialog is modal, so the values below are read only after the user closes the
                ' dialog and before Close releases it.
                Dim element1 As New CompanyInfo.CompanyInfoForm

                element1.TableListText = c
                element1.ShowDialog()

                With element1
                    ' A non-zero ExitCode skips PrepareWorkbook at the check below.
                    T = .ExitCode
                    _dialogValue1 = .Directors
                    _dialogValue2 = .Executives
                    _authorText = .Employees
                    _dateText = .ValueText05
                    _dialogValue5 = .OtherEmployees
                    _dialogValue6 = .TotalEmployees
                    _dialogValue7 = .AdminCompensation
                    _dialogValue8 = .AuditorsCompensation
                    _amountText = .TotalCompensation
                    _dialogValue10 = .AuditorCompensation
                    _dialogValue11 = .OtherServicesCompensation
                    _columnTitle1 = .ConsultingServices
                    _columnTitle2 = .OtherServices
                    _columnTitle3 = .TotalAuditors
                    _dialogValue15 = .LegalRepresentatives

                    .PadTableData(_cellValues)
                End With

                element1.Close()
            End If
            If T = 0 Then

                ' PrepareWorkbook reports its own errors, so the beep and the cmdControlloXBRL
                ' button follow either way.
                PrepareWorkbook()
                Beep()
                cmdControlloXBRL.Visible = True
                If ret = "" Then
                    MsgBox("XBRL CREATO CON CORRETTO SUCCESSO", vbInformation, StringTable.GetString2(1720))
                Else
                    MsgBox("ERRORE DI CREAZIONE DEL FILE XBRL", vbInformation, StringTable.GetString2(1720))
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens or creates the mode's support file and fills it. The rewrite and build steps rely on
    ''' _comApplication, _comWorkbook and _comWorksheet being set here first.
    ''' </summary>
    Private Sub PrepareWorkbook()
        Dim shownPath As String
        Dim pb As String
        Dim m
        Dim comResult
        Dim pa As String
        Dim targetPath As String
        Dim sourcePath As String
        Dim myExist As Boolean
        Dim myCertificate
        Dim comObject
        Dim myarr(-1)

        ' Errors while fetching the COM object go to Errore and end the Sub; later errors go to
        ' errorhandler.
        On Error GoTo Errore
        myCertificate = CreateObject("Scripting.Dictionary")
        comObject = CallByName(myCertificate, StringTable.GetString2(734554), CallType.Get, StringTable.GetString2(734586))
        On Error GoTo errorhandler
        If ExportMode = "BILANCIO" Then pb = SessionState.AppState.MessageBoxTitle
        If ExportMode = "NOTA INTEGRATIVA" Then pb = SessionState.AppState.WindowCaption
        If ExportMode = "DECLARATIVI" Then pb = SessionState.AppState.ErrorDialogTitle
        ' myExist becomes True only when the template was just copied. Only in that case do the
        ' rewrite and build steps run, so an existing support file is opened but not rebuilt.
        myExist = False
        If Not File.Exists(pb) Then
            'PERCORSO PRELIEVO PER CREARE FILE RIFERIMENTO
            sourcePath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.DefaultPageLabel) & "\REF_BILANCIO.xml"
            If ExportMode = "NOTA INTEGRATIVA" Then sourcePath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.DefaultPageLabel) & "\REF_NOTAINTEGRATIVA.xml"
            If ExportMode = "DECLARATIVI" Then sourcePath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.DefaultPageLabel) & "\REF_DICHIARAZIONIINTEGRATIVE.xml"

            targetPath = pb

            ' The source path joins ClientCode, ClientRegion and the trimmed DefaultPageLabel with
            ' no separator added; True overwrites any file at targetPath.
            File.Copy(sourcePath, targetPath, True)
            myExist = True

        End If

        Dim tempArgs(1)
        If File.Exists(pb) Then

            pa = SanitizeText(pb)
            shownPath = pa

            _comApplication = comObject.Add(pa, StringTable.GetString2(734824), 0, myarr)

            If myExist = True Then
                BuildKeysFromSource()
                LoadFormValues()
                ' Create is called twice: once for _comWorkbook, and once more for a separate
                ' result whose navigator, positioned at "/", becomes _comWorksheet.
                _comWorkbook = _comApplication.Create()
                _comWorksheet = _comApplication.Create().CreateNavigator("/")

                ' Each mode runs its own code rewrite first, then a row transformation (except
                ' BILANCIO), then its build step.
                If ExportMode = "BILANCIO" Then

                    ApplyFirstCodeRewrite()
                    ApplyFifthCodeRewrite()
                    BuildReport()
                End If
                If ExportMode = "NOTA INTEGRATIVA" Then

                    ApplySecondCodeRewrite()
                    TransformFlexRows()
                    BuildFixedWidthReport()
                End If
                If ExportMode = "DECLARATIVI" Then

                    ApplyThirdCodeRewrite()
                    TransformFlexRowsAlternate()
                    ImportLineRecords()
                End If

                ' Once the build steps finish, a second COM call is made through the same
                ' CallByName pattern with a different string-table key.
                myCertificate = CreateObject("Scripting.Dictionary")
                comResult = CallByName(myCertificate, StringTable.GetString2(734554), CallType.Get, StringTable.GetString2(734898))

            End If
        Else

            MsgBox(StringTable.GetString2(1676) & shownPath, vbExclamation, StringTable.GetString2(1720))

            Exit Sub
        End If
        Exit Sub
errorhandler:
        ' Error 1001 shows the same message as a missing file; any other error shows its number
        ' and description.
        If (Err.Number = 1001) Then
            MsgBox(StringTable.GetString2(1676) & shownPath, vbExclamation, StringTable.GetString2(1720))
        Else
            MsgBox("FIRMA XBRL:" & vbCrLf & "Messaggio Errore:" & vbCrLf & "n. " & Err.Number & StringTable.GetString2(1866) & Err.Description, vbInformation, StringTable.GetString2(1720))
        End If
        ' Resume Next continues with the statement after the failing one, so the remaining build
        ' steps still run after an error is shown.
        Resume Next

        m = Nothing

        Exit Sub

' Errore is reached only from the COM setup at the top; after the message, control falls out of
' the Sub.
Errore:
        MsgBox("Errore N°:" & Err.Number & StringTable.GetString2(1866) & Err.Description, vbInformation, StringTable.GetString2(1720))
        m = Nothing

    End Sub
End Class
End Namespace
