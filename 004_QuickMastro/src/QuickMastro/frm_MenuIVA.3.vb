' Handles the button clicks of an IVA menu form, each of which opens a register, report or entry
' form, plus the Load handler that places and colors the form. Most handlers run their work
' between Con_Menu and Menu_Exit. Several first check a code through
' ApolloValidator.ValidateItemCode or a license check, and return before either call when that
' check fails. When AppState.UnitOfMeasure equals string table entry 360, the period-based
' handlers first ask for a period. They do this either through FileMigrator.PromptAndRunPeriod,
' which leads to a data set switch with entry 106 that is undone with entry 100 at the end, or
' through a PeriodDialog whose start period supplies the year. Both export handlers loop on an
' options dialog until it reports exit code 3.
Namespace QuickMastro
    Partial Public Class frm_MenuIVA
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Loops until the options dialog is cancelled or a non-Excel action hands the register
        ''' form over. An Excel action saves a file and then shows a fresh dialog. flgMultipleReport
        ''' records that the data set was switched, so the cleanup label switches it back only in
        ''' that case.
        ''' </summary>
        Private Sub ExportIvaEntry(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnRegCorrispettivi.ClickButtonArea
            Con_Menu()
            Dim Celle_Periodica As String = ""
            Dim TipoOperazioneCreaCelle As String = ""
            Dim flgMultipleReport As Boolean = False

            If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) Then
                ' PromptAndRunPeriod fills the two ByRef strings that select the data set. If it
                ' returns False, control jumps past the loop to the cleanup label while
                ' flgMultipleReport is still False, so no switch back happens.
                If FileMigration.FileMigrator.PromptAndRunPeriod(Celle_Periodica, TipoOperazioneCreaCelle, True) Then
                    flgMultipleReport = True
                    FileMigration.FileMigrator.SwitchDataSet(Resources2.StringTable.GetString2(106), Celle_Periodica, TipoOperazioneCreaCelle)
                Else
                    GoTo label_bottomFunc
                End If
            End If

            While True
                ' A new register form and a new options dialog are built on every pass, so choices
                ' from an earlier pass do not carry over.
                Dim lst As New Invoicing.VatRegister.VatRegisterForm()
                lst.PeriodCode = Resources2.StringTable.GetString2(1092222)
                lst.RegisterType = Resources2.StringTable.GetString2(294442)
                If SessionState.AppState.IsSecureMode Then
                    ' In secure mode a different string table entry is used, and it becomes the
                    ' dialog caption below.
                    lst.PeriodCode = Resources2.StringTable.GetString2(1092278)
                End If

                Dim dlg As New PrintDialogs.PrintOptionsForm()
                dlg._centerOnParent = True
                dlg._registerName = ""
                dlg.optOnlyFTRIT.Visible = False
                dlg.Text = lst.PeriodCode
                dlg._mode = lst.RegisterType
                dlg.frameMovConta.Visible = False

                dlg.ShowDialog()
                ' Exit code 3 is the cancel result: the loop ends and only the cleanup after it
                ' runs.
                If dlg._exitCode = 3 Then
                    dlg.Dispose()
                    Exit While
                End If

                ' Copies the dialog's choices onto the register form. PeriodCode is overwritten
                ' here by dlg._title after it has served as the dialog caption.
                With lst
                    .Precision = dlg._fontSize
                    .ReportTitle = dlg._registerName
                    .UseColumnFilter = dlg._deskAgg
                    .StartDate = dlg._startDate
                    .EndDate = dlg._endDate
                    ' Val reads the leading number and ignores the rest, so "12a" gives 12 and an
                    ' empty box gives 0. CShort then throws for values above 32767.
                    .ExportRowIndex = CShort(Val(dlg.txtNumPag.Text))
                    .RegisterNumber = CInt(Val(dlg._registerIndex))
                    .AllowEditing = dlg._pageNumbers
                    .PeriodCode = dlg._title
                    .ShowDetails = dlg._vatReso
                    .ShowSummary = dlg._yearReso
                    .KeepRowHeights = dlg._operationNumOn
                    .ShowTotals = True
                    .SortSummary = dlg._elenchi
                    .ShowAmounts = dlg._counterpart

                    Me.Refresh()
                    ' Always true at this point, because exit code 3 has already left the loop.
                    If dlg._exitCode <> 3 Then

                        If dlg._actionCode = "EXCELPA" Then
                            Dim dlgSalva As New SaveFileDialog
                            ' The suggested name joins the location name, a string table entry,
                            ' the register type and the register number. Str adds a leading space
                            ' for positive numbers, which Trim removes, so number 3 becomes "3"
                            ' just before ".xls".
                            dlgSalva.FileName = SessionState.AppState.LocationName & Resources2.StringTable.GetString2(227518) & .RegisterType & " " & Str(.RegisterNumber).Trim & ".xls"
                            dlgSalva.Title = "Salvataggio Excel"
                            dlgSalva.Filter = "Excel|*.xls"

                            'Eseguo se premo sul pulsante Salva
                            On Error Resume Next
                            ' With On Error Resume Next in force, a failure in any step below does
                            ' not stop the handler. It is reported once by the Err check after the
                            ' block.
                            Dim dlgRis As DialogResult = dlgSalva.ShowDialog()
                            If dlgRis = Windows.Forms.DialogResult.OK And dlgSalva.FileName.Trim <> "" Then
                                Dim prot As Boolean = True
                                Dim numPag As Integer = .ExportRowIndex
                                ' Produces an intermediate file and returns its path. An empty
                                ' result or a missing file means there is nothing to convert, and
                                ' no file is written.
                                Dim printText As String = .EstrazionePDFtoSplit(prot)
                                If printText <> "" And System.IO.File.Exists(printText) Then
                                    Dim nameCopy As String = dlgSalva.FileName
                                    Dim pathName As String = printText

                                    ' Converts the intermediate file into the chosen Excel file,
                                    ' passing the row index the user typed as the page value.
                                    CsvSupport.ExcelExport.SetPrintOptionsAndSave(pathName, nameCopy, True, numPag, 0)

                                    'apro
                                    If System.IO.File.Exists(nameCopy) Then
                                        AmountTools.AppHelpers.ShellOpen(nameCopy, "Ok")
                                    End If

                                    ' The intermediate file is deleted after conversion, whether
                                    ' or not the Excel file was created and opened.
                                    System.IO.File.Delete(printText)
                                End If
                            End If
                            If Err.Number <> 0 Then
                                MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                            End If
                            ' Restores normal error handling, so later errors propagate again.
                            On Error GoTo 0
                        Else
                            ' For any action other than Excel, the summary is computed first. With
                            ' a switched data set the form is shown modally, so the switch back at
                            ' the cleanup label runs only after the form closes. Otherwise the
                            ' form goes to ImpostaActiveForm.
                            .CalcolaSintesiIVAPerformance()

                            If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) And flgMultipleReport Then
                                .ShowDialog()
                            Else
                                ImpostaActiveForm(lst)
                            End If

                            dlg.Dispose()
                            Exit While
                        End If
                    End If
                End With
                ' Reached only after an Excel export or an empty extraction; the loop then shows a
                ' new options dialog.
                dlg.Dispose()
            End While

' Common exit for the early jump, a cancel and a normal finish.
label_bottomFunc:
            If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) And flgMultipleReport Then
                FileMigration.FileMigrator.SwitchDataSet(Resources2.StringTable.GetString2(100), "", "")
            End If

            Menu_Exit()
        End Sub

        ''' <summary>
        ''' A failed validation returns before Con_Menu, so neither it nor Menu_Exit runs.
        ''' </summary>
        Private Sub OpenDocumentForm(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnRegIvaDifferita.ClickButtonArea
            If Not ApolloChecks.ApolloValidator.ValidateItemCode(Resources2.StringTable.GetString2(1056248)) Then Return
            Con_Menu()
            Dim dlg As New BalanceReports3.BalanceReportForm()
            dlg.IsNewRecord = True
            dlg.ShowZeroBalance = True
            dlg.LoadRegistryItems()
            dlg.LoadRegister("", True, False, "", True)
            ImpostaActiveForm(dlg)
            Menu_Exit()
        End Sub

        ''' <summary>
        ''' Each pass builds a register into a temp file, converts it to Excel in the temp folder
        ''' and opens it. The loop repeats until the filter form reports exit code 3. Unlike
        ''' ExportIvaEntry, no path here shows the register form itself.
        ''' </summary>
        Private Sub ExportTempReport(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnCronRegIncPag.ClickButtonArea
            If Not ApolloChecks.ApolloValidator.ValidateItemCode(Resources2.StringTable.GetString2(1056248)) Then Return
            Con_Menu()
            Dim tipoRegistro As String
            Dim Celle_Periodica As String = ""
            Dim TipoOperazioneCreaCelle As String = ""
            Dim flgMultipleReport As Boolean = False
            Dim esporta As Boolean = False

            If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) Then
                If FileMigration.FileMigrator.PromptAndRunPeriod(Celle_Periodica, TipoOperazioneCreaCelle, True) Then
                    flgMultipleReport = True
                    FileMigration.FileMigrator.SwitchDataSet(Resources2.StringTable.GetString2(106), Celle_Periodica, TipoOperazioneCreaCelle)
                Else
                    GoTo label_bottomFunc
                End If
            End If

            ' Shown once, before the first filter dialog.
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1092392), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))

            While True
                Dim rowCount As Integer = 0
                Dim tempFile As String = System.IO.Path.GetRandomFileName()
                ' The random name keeps its base but takes a different extension. The Excel file
                ' below uses the same base with ".xls", so each pass gets a matching pair of names in
                ' the temp folder.
                tempFile = System.IO.Path.GetFileNameWithoutExtension(tempFile) & Resources2.StringTable.GetString2(268026)
                tempFile = System.IO.Path.GetTempPath() & tempFile
                ' Built from the final temp file name, so a random base of "k3m1qz" yields
                ' "k3m1qz.xls" in the same folder. GetTempPath ends with a separator, so plain
                ' concatenation gives a valid path.
                Dim excelFile As String = System.IO.Path.GetFileNameWithoutExtension(tempFile) & ".xls"
                excelFile = System.IO.Path.GetTempPath() & excelFile
                ' Removes any leftover file with the same name, so the existence check after
                ' BuildRegister reflects only this pass.
                If System.IO.File.Exists(tempFile) Then System.IO.File.Delete(tempFile)

                Dim regForm As New ProfessionalRegisterForms.VatRegisterForm()
                Dim filterForm As New BillingReports.ReportFilterForm()
                filterForm.PaymentsMode = True
                filterForm.ShowDialog()
                If filterForm.ExitCode = 3 Then
                    Exit While
                End If

                ' The two period strings are reused to carry the filter dates. This overwrites the
                ' values PromptAndRunPeriod returned, but flgMultipleReport alone decides the
                ' switch back.
                Celle_Periodica = CStr(filterForm.FirstDate)
                TipoOperazioneCreaCelle = filterForm.SecondDate
                tipoRegistro = filterForm.SelectedRegister
                esporta = filterForm.ExportRequested
                Dim soloNonIncassate As Boolean = False
                If filterForm.chkElencoFTNonIncPG.Checked Then soloNonIncassate = True

                With regForm
                    ._clientKey = Celle_Periodica
                    ._periodDate = TipoOperazioneCreaCelle
                    ._rowLimit = CShort(Val(filterForm.txtNumPag.Text))
                    ._includePageNumbers = filterForm.IncludePageNumbers
                    ._extendedLayout = filterForm.IncludeWithheld
                    ._isBusy = filterForm.IncludeOpen
                    ._includeCancelled = filterForm.IncludeInvoices
                    ._useDocumentNumber = filterForm.HideNumbering
                    ._isDraft = filterForm.ShowNumbering
                    ._startNumber = filterForm.ProgressiveNumber
                    ._includeSummary = filterForm.IncludeFvfa
                    ._showPercent = filterForm.ExcludeM
                    ._filterCode = filterForm.ReportKind
                    ._isFinalPeriod = filterForm.IncludeCo

                    Me.Refresh()
                    ' Whether tempFile exists after this call decides between the Excel export and
                    ' the no-data message.
                    .BuildRegister(tipoRegistro, esporta, True, ._filterCode, soloNonIncassate, tempFile, rowCount)

                    If tempFile <> "" And System.IO.File.Exists(tempFile) Then
                        ' The source file is deleted after conversion, and the .xls copy stays in
                        ' the temp folder while it is opened.
                        CsvSupport.ExcelExport.SetPrintOptionsAndSave(tempFile, excelFile, True, ._rowLimit, 0)
                        System.IO.File.Delete(tempFile)
                        AmountTools.AppHelpers.OpenFileExternally(excelFile, "")
                    Else
                        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1092906), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                    End If
                End With
            End While

label_bottomFunc:
            If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) And flgMultipleReport Then
                FileMigration.FileMigrator.SwitchDataSet(Resources2.StringTable.GetString2(100), "", "")
            End If

            Menu_Exit()
        End Sub

        ''' <summary>
        ''' Uses the same validation code as the other payment-register buttons.
        ''' </summary>
        Private Sub OpenListForm(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdFattureIncPgPendenti.ClickButtonArea
            If Not ApolloChecks.ApolloValidator.ValidateItemCode(Resources2.StringTable.GetString2(1056248)) Then Return
            Con_Menu()
            Dim dlg As New Accounting.BalanceReports.ReportForm()
            ImpostaActiveForm(dlg)
            Menu_Exit()
        End Sub

        ''' <summary>
        ''' The default year is characters 7 to 10 of CurrencyCode, so a value of "xxxxxx2023" gives
        ''' "2023". Mid returns fewer characters, or none, when the string is shorter. In period
        ''' mode a ResultCode of 0 replaces the year with the last four characters of FromPeriod,
        ''' for example "01/2024" gives "2024". Any other code skips the form.
        ''' </summary>
        Private Sub OpenAnnotationForm(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnLibroInventari.ClickButtonArea
            Con_Menu()
            Dim esito As Integer
            Dim anno As String = Mid(SessionState.AppState.CurrencyCode, 7, 4)
            Dim daPeriodo, aPeriodo As String
            Dim pDlg As FixedAssetAnnotations.AnnotationForm

            If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) Then
                Dim periodo As New PeriodSelection.PeriodDialog()
                With periodo
                    .UseThemeColors = True
                    .ShowDialog()
                    esito = .ResultCode
                    daPeriodo = .FromPeriod
                    aPeriodo = .ToPeriod
                End With
                If esito = 0 Then
                    anno = Strings.Right(daPeriodo, 4)
                Else
                    GoTo label_bottomFunc
                End If
            End If

            pDlg = New FixedAssetAnnotations.AnnotationForm()
            ' Preselects the second entry of the annotation type list before the form is handed
            ' over.
            pDlg.cmbTipoAnnotazione.SelectedIndex = 1
            pDlg.ContextCode = anno
            ImpostaActiveForm(pDlg)

label_bottomFunc:
            Menu_Exit()
        End Sub

        Private Sub OpenRecordsForm(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdLibroCespiti.ClickButtonArea
            ' This button uses its own validation code, which differs from the one used by the IVA
            ' register buttons.
            If Not ApolloChecks.ApolloValidator.ValidateItemCode(Resources2.StringTable.GetString2(362164)) Then Return
            Con_Menu()
            Dim pDlg As New FixedAssetForms.FixedAssets()
            ImpostaActiveForm(pDlg)
            Menu_Exit()
        End Sub

        ''' <summary>
        ''' The export runs only when ReportOwnerText differs from entry 106. Otherwise only a
        ''' message appears, without Con_Menu or Menu_Exit.
        ''' </summary>
        Private Sub ShowVatSummary(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdRiepilogoIVA.ClickButtonArea
            If SessionState.AppState.ReportOwnerText <> Resources2.StringTable.GetString2(106) Then
                Con_Menu()
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1092946), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                StatementReports.ReportExporter.BuildStatementGrid()
                Menu_Exit()
            Else
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1093428), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            End If
        End Sub

        Private Sub OpenSettingsForm(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnEsterometro.ClickButtonArea
            ' When IsFieldEditable returns False, the click does nothing at all.
            If Activation.LicenseChecks.IsFieldEditable(Resources2.StringTable.GetString2(1093536), False) Then
                Con_Menu()
                Con_Menu()
                Dim pDlg As New App.Forms.FiscalRepresentative.ContributorForm()
                pDlg.InitializeForm()
                ImpostaActiveForm(pDlg)
                Menu_Exit()
            End If
        End Sub

        Private Sub OpenSummaryForm(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnPlafondIVA.ClickButtonArea
            Con_Menu()
            Dim pDlg As New CeilingReports.CeilingForm()
            ImpostaActiveForm(pDlg)
            Menu_Exit()
        End Sub

        ''' <summary>
        ''' When opened from the menu, the form is placed using the menu color code and the item
        ''' count and painted with the header color. Control text turns white when IsDarkColor,
        ''' given 175 as its threshold argument, reports the header as dark. Otherwise the form is
        ''' placed with zeros and True.
        ''' </summary>
        Private Sub ApplyFormLayout(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            If pubIsFromMenu Then
                ControlTheming.AppUtilities.PositionForm(Me, SessionState.AppState.MenuBackColorCode, SessionState.AppState.ItemCount, False)
                Me.BackColor = SessionState.AppState.HeaderColor

                If ControlTheming.AppUtilities.IsDarkColor(SessionState.AppState.HeaderColor, 175) Then
                    ControlTheming.AppUtilities.AutoForeColorControls(Me, Color.White, SessionState.AppState.HeaderColor)
                End If
            Else
                ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
            End If
        End Sub

        ''' <summary>
        ''' Unlike OpenAnnotationForm, the form is created before the period question. A refused
        ''' period leaves apri False instead of jumping to a label, so Menu_Exit still runs.
        ''' </summary>
        Private Sub OpenRegistrationForm(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnAnnotazioni.ClickButtonArea
            Con_Menu()
            Dim pDlg As New Annotations.AnnotationForm()
            Dim esito As Integer
            ' The year is derived as in OpenAnnotationForm: characters 7 to 10 of CurrencyCode,
            ' replaced by the last four characters of FromPeriod when a period is accepted.
            Dim anno As String = Mid(SessionState.AppState.CurrencyCode, 7, 4)
            Dim daPeriodo, aPeriodo As String
            Dim apri As Boolean = False

            If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) Then
                Dim periodo As New PeriodSelection.PeriodDialog()
                With periodo
                    .ShowDialog()
                    esito = .ResultCode
                    daPeriodo = .FromPeriod
                    aPeriodo = .ToPeriod
                End With
                If esito = 0 Then
                    anno = Strings.Right(daPeriodo, 4)
                    apri = True
                End If
            Else
                apri = True
            End If

            If apri Then
                With pDlg
                    .FiscalYear = anno
                    .PopulateAndShow()
                    ' The register index is set after PopulateAndShow. Index 1 needs at least two
                    ' items in the list at that moment, or setting it throws.
                    .cmbRegistro.SelectedIndex = 1
                End With
                ImpostaActiveForm(pDlg)
            End If

            Menu_Exit()
        End Sub
    End Class
End Namespace
