' Handles three register-printing buttons on the VAT menu, and on load decides which menu groups
' and buttons show. Each click handler first checks ApolloValidator and calls
' AnnullaScorciatoiaRegistro. It may then switch to a period data set, and loops over a
' PrintOptionsForm whose choices are copied into a fresh VatRegisterForm. That register is either
' exported to a file chosen by the user or built and shown. The loop ends when the dialog returns
' exit code 3 or a register is built, while exports and blocked indexes reopen the dialog. Normal
' exits then pass EndRegister, which switches the data set back if a period was opened and calls
' FaiScorciatoiaRegistro.
Imports System.IO

Namespace QuickMastro
Partial Public Class frm_MenuIVA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the shared register flow with the simplified options frame always shown, the simplified
    ''' title always checked and visible, and optOnlyFTRIT hidden. A register index of 4 is blocked
    ''' here whatever IsArchiveEnabled holds.
    ''' </summary>
    Private Sub RunRegistryReportOptionalClick(sender As Object, e As MouseEventArgs) Handles btnRegCorrispettivi_Semp.ClickButtonArea

        ' Records whether this call switched to a period data set. EndRegister switches back only
        ' when it is True, so an early jump never undoes a switch that did not happen.
        Dim periodOpened As Boolean = False

        Dim periodFrom, periodTo As String

        ' A failed validation exits before AnnullaScorciatoiaRegistro, so nothing needs restoring.
        ' Every later normal exit goes through EndRegister and so reaches FaiScorciatoiaRegistro.
        If ApolloChecks.ApolloValidator.ValidateItemCode(Resources2.StringTable.GetString2(1056248)) = False Then Exit Sub

        ' Paired with FaiScorciatoiaRegistro at the end of the method; the two calls bracket the
        ' whole dialog loop.
        AnnullaScorciatoiaRegistro()


        periodFrom = ""

        periodTo = ""
        ' A period is asked for only when UnitOfMeasure matches this string. Otherwise the
        ' register reads the current data set and periodOpened stays False.
        If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) Then
            ' A False return sends control straight to EndRegister with periodOpened still False,
            ' so no data set switch is undone.
            If FileMigration.FileMigrator.PromptAndRunPeriod(periodFrom, periodTo, True) Then
                periodOpened = True
                ' The chosen bounds select the data set the register reads. It stays active until
                ' EndRegister switches back.
                FileMigration.FileMigrator.SwitchDataSet(Resources2.StringTable.GetString2(106), periodFrom, periodTo)
            Else
                GoTo EndRegister
            End If
        End If

        ' Set as register.PeriodCode, which then becomes both the options dialog caption and its
        ' starting _title.
        Dim registerTitle As String = Resources2.StringTable.GetString2(1093976)
        Dim registerCaption As String = Resources2.StringTable.GetString2(1093676)

        ' Each pass creates a new register and a new options dialog, so properties set on a
        ' previous pass's register are never reused.
        While True
            Dim register As New Invoicing.VatRegister.VatRegisterForm
            With register
                .PeriodCode = registerTitle
                .RegisterType = Resources2.StringTable.GetString2(294442)
            End With
            Dim options As New PrintDialogs.PrintOptionsForm
            With options
                ._centerOnParent = True
                ._registerName = ""

                ' PeriodCode still holds registerTitle here. It is replaced by the dialog's _title
                ' only after the dialog returns.
                CType(options, Form).Text = register.PeriodCode
                ._title = register.PeriodCode
                ._mode = register.RegisterType
                .frameSemplice.Visible = True
                .chkIncPG.Checked = False
                ' These defaults are applied on every pass, because the dialog is a new instance
                ' each time.
                .chkNoOpenClose.Checked = True
                .chkTitleSemplificata.Checked = True
                .chkTitleSemplificata.Visible = True
                .chkProgressivo.Visible = True
                .chkDeskAgg.Visible = False
                .optOnlyFTRIT.Visible = False

                .ShowDialog()
                ' Exit code 3 leaves the loop without building or exporting, and control goes on
                ' to EndRegister.
                If ._exitCode = 3 Then Exit While


                Dim movementFilter As String = ._movementFilter

                ' A register index of 4 only shows a message, and the loop reopens the dialog.
                If Val(options._registerIndex) <> 4 Then
                    With register
                        ' Copies the dialog's choices onto the register; ShowTotals is forced True
                        ' instead of coming from the dialog.
                        .Precision = options._fontSize
                        .ReportTitle = options._registerName
                        .UseColumnFilter = options._deskAgg
                        .StartDate = options._startDate
                        .EndDate = options._endDate
                        ' Val turns non-numeric page text into 0. CShort then needs the value to
                        ' fit the Short range, -32768 to 32767.
                        .ExportRowIndex = CShort(Val(options.txtNumPag.Text))
                        ' Val reads the leading number of the index text, so "2" gives 2 and empty
                        ' text gives 0.
                        .RegisterNumber = CInt(Val(options._registerIndex))
                        .AllowEditing = options._pageNumbers
                        .PeriodCode = options._title
                        .ShowDetails = options._vatReso
                        .ShowSummary = options._yearReso
                        .ShowTotals = True
                        .ShowTaxCodes = options._causaleM
                        .ShowVatColumns = options._causaleM2
                        .ShowNotes = options._causaleM3
                        .ShowDates = options._causaleM4
                        .HideEmptyRows = options._incPg
                        .KeepRowHeights = options._operationNumOn
                        .SortSummary = options._elenchi
                        .ShowAmounts = options._counterpart
                    End With


                    ' This text travels with movementFilter into both CreatePdfFile and
                    ' BuildRegister.
                    Dim noOpenCloseText As String = options._noOpenCloseText

                    Refresh()


                    Dim printRequested As Boolean = True
                    If options._exitCode <> 3 Then

                        ' The export action leads to the save dialog; any other action builds and
                        ' shows the register.
                        If options._actionCode = Resources2.StringTable.GetString2(282584) Then

                            ' When this returns False the branch does nothing, and the loop
                            ' reopens the options dialog.
                            If Activation.LicenseChecks.IsFieldEditable(Resources2.StringTable.GetString2(1093732), False) Then

                                ' The suggested name joins LocationName, the register type and the
                                ' trimmed register number. Str(2) yields " 2", so Trim strips the
                                ' leading space to give "2".
                                Dim saveFD As New SaveFileDialog With {.FileName = SessionState.AppState.LocationName & Resources2.StringTable.GetString2(227518) & register.RegisterType & Resources2.StringTable.GetString2(1308) & Str(register.RegisterNumber).Trim & Resources2.StringTable.GetString2(352618), .Title = Resources2.StringTable.GetString2(16970), .Filter = Resources2.StringTable.GetString2(103976)}

                                Try
                                Dim resSalvaPDF As DialogResult = saveFD.ShowDialog
                                ' A cancelled dialog or a blank name skips the export, and the
                                ' loop reopens the options dialog.
                                If resSalvaPDF = DialogResult.OK And saveFD.FileName.Trim <> "" Then
                                    Dim rowIndex As Integer = register.ExportRowIndex
                                    ' CreatePdfFile gets the same filter and text that
                                    ' BuildRegister would. An empty or missing result path skips
                                    ' the save.
                                    Dim pdfPath As String = register.CreatePdfFile(movementFilter, noOpenCloseText)

                                    If pdfPath <> "" And File.Exists(pdfPath) Then
                                        Dim _pathout As String = saveFD.FileName
                                        ' Saves to the user's chosen path from the generated file.
                                        ' The output is opened only if it then exists, and the
                                        ' generated file is deleted whether or not it does.
                                        CsvSupport.ExcelExport.SetPrintOptionsAndSave(pdfPath, _pathout, True, 1, 0)
                                        If File.Exists(_pathout) Then
                                            AmountTools.AppHelpers.ShellOpen(_pathout, Resources2.StringTable.GetString2(26292))
                                        End If
                                        File.Delete(pdfPath)
                                    End If

                                End If
                                Catch ex As Exception
                                    MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                                End Try
                            End If

                        Else
                            ' The register content is built from the filter before the window is
                            ' shown.
                            register.BuildRegister(movementFilter, noOpenCloseText)

                            ' With a period data set open, the register is shown modally, so
                            ' EndRegister's switch back waits until the user closes it. Otherwise
                            ' the register is handed to ImpostaActiveForm.
                            If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) And periodOpened Then
                                register.ShowDialog()
                            Else
                                ImpostaActiveForm(register)
                            End If

                            ' Building ends the loop, but exporting does not, so after an export
                            ' the options dialog opens again for a new register.
                            Exit While

                        End If
                    End If

                Else
                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1093766), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                End If

            End With

        End While

EndRegister:
        ' Both conditions must hold, matching the test that opened the period. The data set is
        ' switched back with empty bounds.
        If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) And periodOpened = True Then
            FileMigration.FileMigrator.SwitchDataSet(Resources2.StringTable.GetString2(100), "", "")
        End If

        FaiScorciatoiaRegistro()

    End Sub

    ''' <summary>
    ''' Same flow as the other register buttons, with three differences. The simplified frame and
    ''' title follow _ordinaryRegister, frameMovConta is shown, and a record count check runs before
    ''' the loop. No register index is blocked here.
    ''' </summary>
    Private Sub RunRegistryReportWithCheckClick(sender As Object, e As MouseEventArgs) Handles btnRegAcquisti_Semp.ClickButtonArea

        Dim periodOpened As Boolean = False

        Dim periodFrom, periodTo As String

        If ApolloChecks.ApolloValidator.ValidateItemCode(Resources2.StringTable.GetString2(1056248)) = False Then Exit Sub

        AnnullaScorciatoiaRegistro()


        periodFrom = ""

        periodTo = ""
        If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) Then
            If FileMigration.FileMigrator.PromptAndRunPeriod(periodFrom, periodTo, True) Then
                periodOpened = True
                FileMigration.FileMigrator.SwitchDataSet(Resources2.StringTable.GetString2(106), periodFrom, periodTo)
            Else
                GoTo EndRegister
            End If
        End If

        ' A non-empty result is inserted into a critical message. The method still goes on to the
        ' dialog loop, so the message only warns.
        Dim missingRecords As String = App.Grids.GridReferenceHelpers.CountRecords(Resources2.StringTable.GetString2(272112))

        If missingRecords <> "" Then
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1091994) & missingRecords & Resources2.StringTable.GetString2(1092044), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
        End If

        Dim registerTitle As String = Resources2.StringTable.GetString2(1093878)
        Dim registerCaption As String = Resources2.StringTable.GetString2(1093676)

        While True
            Dim register As New Invoicing.VatRegister.VatRegisterForm
            With register
                .PeriodCode = registerTitle
                .RegisterType = Resources2.StringTable.GetString2(295122)
            End With
            Dim options As New PrintDialogs.PrintOptionsForm
            With options
                ._centerOnParent = True
                ._registerName = ""

                CType(options, Form).Text = register.PeriodCode
                ._title = register.PeriodCode
                ._mode = register.RegisterType
                ' When _ordinaryRegister is True, the simplified frame and title box are hidden
                ' and the box is unchecked. When it is False all three are on, as in the first
                ' handler.
                .frameSemplice.Visible = Not _ordinaryRegister
                .chkIncPG.Checked = False
                .chkNoOpenClose.Checked = True
                .chkTitleSemplificata.Checked = Not _ordinaryRegister
                .chkTitleSemplificata.Visible = Not _ordinaryRegister
                .chkProgressivo.Visible = True
                .chkDeskAgg.Visible = False
                .frameMovConta.Visible = True

                .ShowDialog()
                ' Apart from building a register, exit code 3 is the only way out of this loop.
                If ._exitCode = 3 Then Exit While


                Dim movementFilter As String = ._movementFilter

                ' Same field-to-property mapping as the other two handlers; a change to one copy
                ' needs the same change in the others.
                With register
                    .Precision = options._fontSize
                    .ReportTitle = options._registerName
                    .UseColumnFilter = options._deskAgg
                    .StartDate = options._startDate
                    .EndDate = options._endDate
                    .ExportRowIndex = CShort(Val(options.txtNumPag.Text))
                    .RegisterNumber = CInt(Val(options._registerIndex))
                    .AllowEditing = options._pageNumbers
                    .PeriodCode = options._title
                    .ShowDetails = options._vatReso
                    .ShowSummary = options._yearReso
                    .ShowTotals = True
                    .ShowTaxCodes = options._causaleM
                    .ShowVatColumns = options._causaleM2
                    .ShowNotes = options._causaleM3
                    .ShowDates = options._causaleM4
                    .HideEmptyRows = options._incPg
                    .KeepRowHeights = options._operationNumOn
                    .SortSummary = options._elenchi
                    .ShowAmounts = options._counterpart
                End With


                Dim noOpenCloseText As String = options._noOpenCloseText

                Refresh()


                Dim printRequested As Boolean = True
                If options._exitCode <> 3 Then

                    If options._actionCode = Resources2.StringTable.GetString2(282584) Then

                        If Activation.LicenseChecks.IsFieldEditable(Resources2.StringTable.GetString2(1093732), False) Then

                            ' Same file name scheme as the first handler: Str adds a leading space
                            ' for positive numbers, and Trim removes it.
                            Dim saveFD As New SaveFileDialog With {.FileName = SessionState.AppState.LocationName & Resources2.StringTable.GetString2(227518) & register.RegisterType & Resources2.StringTable.GetString2(1308) & Str(register.RegisterNumber).Trim & Resources2.StringTable.GetString2(352618), .Title = Resources2.StringTable.GetString2(16970), .Filter = Resources2.StringTable.GetString2(103976)}

                            ' The same rule as the first handler applies: an error in the export
                            ' is reported and the dialog reopens.
                            Try
                            Dim resSalvaPDF As DialogResult = saveFD.ShowDialog
                            If resSalvaPDF = DialogResult.OK And saveFD.FileName.Trim <> "" Then
                                Dim rowIndex As Integer = register.ExportRowIndex
                                Dim pdfPath As String = register.CreatePdfFile(movementFilter, noOpenCloseText)

                                If pdfPath <> "" And File.Exists(pdfPath) Then
                                    Dim _pathout As String = saveFD.FileName
                                    CsvSupport.ExcelExport.SetPrintOptionsAndSave(pdfPath, _pathout, True, 1, 0)
                                    If File.Exists(_pathout) Then
                                        AmountTools.AppHelpers.ShellOpen(_pathout, Resources2.StringTable.GetString2(26292))
                                    End If
                                    File.Delete(pdfPath)
                                End If

                            End If
                            Catch ex As Exception
                                MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                            End Try
                        End If

                    Else
                        register.BuildRegister(movementFilter, noOpenCloseText)

                        ' The modal display keeps the period data set active until the register
                        ' window closes.
                        If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) And periodOpened Then
                            register.ShowDialog()
                        Else
                            ImpostaActiveForm(register)
                        End If

                        Exit While

                    End If
                End If

            End With

        End While

EndRegister:
        ' Switches back only if this call opened a period.
        If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) And periodOpened = True Then
            FileMigration.FileMigrator.SwitchDataSet(Resources2.StringTable.GetString2(100), "", "")
        End If

        FaiScorciatoiaRegistro()


    End Sub

    ''' <summary>
    ''' Same flow as the purchase-style handler, without the record count check. The register index
    ''' 4 block depends on IsArchiveEnabled.
    ''' </summary>
    Private Sub RunRegistryReportClick(sender As Object, e As MouseEventArgs) Handles btnRegVendite_Semp_1.ClickButtonArea

        Dim periodOpened As Boolean = False

        Dim periodFrom, periodTo As String

        If ApolloChecks.ApolloValidator.ValidateItemCode(Resources2.StringTable.GetString2(1056248)) = False Then Exit Sub


        AnnullaScorciatoiaRegistro()


        periodFrom = ""

        periodTo = ""

        If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) Then
            If FileMigration.FileMigrator.PromptAndRunPeriod(periodFrom, periodTo, True) Then
                periodOpened = True
                FileMigration.FileMigrator.SwitchDataSet(Resources2.StringTable.GetString2(106), periodFrom, periodTo)
            Else
                GoTo EndRegister
            End If
        End If

        Dim registerTitle As String = Resources2.StringTable.GetString2(1093580)
        Dim registerCaption As String = Resources2.StringTable.GetString2(1093676)

        While True
            Dim register As New Invoicing.VatRegister.VatRegisterForm
            With register
                .PeriodCode = registerTitle
                .RegisterType = Resources2.StringTable.GetString2(189488)
            End With
            Dim options As New PrintDialogs.PrintOptionsForm
            With options
                ._centerOnParent = True
                ._registerName = ""

                CType(options, Form).Text = register.PeriodCode
                ._title = register.PeriodCode
                ._mode = register.RegisterType
                .frameSemplice.Visible = Not _ordinaryRegister
                .chkIncPG.Checked = False
                .chkNoOpenClose.Checked = True
                .chkTitleSemplificata.Checked = Not _ordinaryRegister
                .chkTitleSemplificata.Visible = Not _ordinaryRegister
                .chkProgressivo.Visible = True
                .chkDeskAgg.Visible = False
                .frameMovConta.Visible = True

                .ShowDialog()
                If ._exitCode = 3 Then Exit While


                Dim movementFilter As String = ._movementFilter

                ' Index 4 is blocked only while IsArchiveEnabled is True. With it True and index
                ' "4", the message shows and the dialog reopens; with it False, any index
                ' including 4 proceeds. VB's And and Or evaluate every operand here.
                If (Val(options._registerIndex) <> 4 And SessionState.AppState.IsArchiveEnabled) Or Not SessionState.AppState.IsArchiveEnabled Then
                    With register
                        .Precision = options._fontSize
                        .ReportTitle = options._registerName
                        .UseColumnFilter = options._deskAgg
                        .StartDate = options._startDate
                        .EndDate = options._endDate
                        .ExportRowIndex = CShort(Val(options.txtNumPag.Text))
                        .RegisterNumber = CInt(Val(options._registerIndex))
                        .AllowEditing = options._pageNumbers
                        .PeriodCode = options._title
                        .ShowDetails = options._vatReso
                        .ShowSummary = options._yearReso
                        .ShowTotals = True
                        .ShowTaxCodes = options._causaleM
                        .ShowVatColumns = options._causaleM2
                        .ShowNotes = options._causaleM3
                        .ShowDates = options._causaleM4
                        .HideEmptyRows = options._incPg
                        .KeepRowHeights = options._operationNumOn
                        .SortSummary = options._elenchi
                        .ShowAmounts = options._counterpart
                    End With


                    Dim noOpenCloseText As String = options._noOpenCloseText

                    Refresh()


                    Dim printRequested As Boolean = True
                    If options._exitCode <> 3 Then

                        If options._actionCode = Resources2.StringTable.GetString2(282584) Then

                            If Activation.LicenseChecks.IsFieldEditable(Resources2.StringTable.GetString2(1093732), False) Then

                                Dim saveFD As New SaveFileDialog With {.FileName = SessionState.AppState.LocationName & Resources2.StringTable.GetString2(227518) & register.RegisterType & Resources2.StringTable.GetString2(1308) & Str(register.RegisterNumber).Trim & Resources2.StringTable.GetString2(352618), .Title = Resources2.StringTable.GetString2(16970), .Filter = Resources2.StringTable.GetString2(103976)}

                                ' An error in the export is reported, so a failed export returns
                                ' to the dialog loop and EndRegister still
                                ' runs.
                                Try
                                Dim resSalvaPDF As DialogResult = saveFD.ShowDialog
                                If resSalvaPDF = DialogResult.OK And saveFD.FileName.Trim <> "" Then
                                    Dim rowIndex As Integer = register.ExportRowIndex
                                    Dim pdfPath As String = register.CreatePdfFile(movementFilter, noOpenCloseText)

                                    If pdfPath <> "" And File.Exists(pdfPath) Then
                                        Dim _pathout As String = saveFD.FileName
                                        CsvSupport.ExcelExport.SetPrintOptionsAndSave(pdfPath, _pathout, True, 1, 0)
                                        If File.Exists(_pathout) Then
                                            AmountTools.AppHelpers.ShellOpen(_pathout, Resources2.StringTable.GetString2(26292))
                                        End If
                                        File.Delete(pdfPath)
                                    End If

                                End If
                                Catch ex As Exception
                                    MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                                End Try
                            End If

                        Else
                            ' Built before display, as in the other handlers.
                            register.BuildRegister(movementFilter, noOpenCloseText)

                            ' A modal display while a period is open delays EndRegister's switch
                            ' back until the window closes.
                            If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) And periodOpened Then
                                register.ShowDialog()
                            Else
                                ImpostaActiveForm(register)
                            End If

                            Exit While

                        End If
                    End If


                Else
                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1093766), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                End If

            End With

        End While

EndRegister:
        ' Restores the data set only when this call switched it at the start.
        If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) And periodOpened = True Then
            FileMigration.FileMigrator.SwitchDataSet(Resources2.StringTable.GetString2(100), "", "")
        End If

        FaiScorciatoiaRegistro()
    End Sub

    ''' <summary>
    ''' Runs on form load and changes visibility only.
    ''' </summary>
    Private Sub UpdateMenuVisibility(sender As Object, e As EventArgs) Handles MyBase.Load
        ' GB_SEMPLIFICATA simply mirrors IsTaxExempt.
        If SessionState.AppState.IsTaxExempt Then
            GB_SEMPLIFICATA.Visible = True
        Else
            GB_SEMPLIFICATA.Visible = False
        End If

        ' The five buttons are hidden when IsTaxExempt is True or CacheMinutes parses to 4, unless
        ' IsBackorder is True. Val means "4" and "4.0" both match, and non-numeric text gives 0.
        If (SessionState.AppState.IsTaxExempt Or Val(SessionState.AppState.CacheMinutes) = 4) And Not SessionState.AppState.IsBackorder Then
            btnLibroGiornale.Visible = False
            btnLibroMastro.Visible = False
            btnLibroInventari.Visible = False
            btnPlafondIVA.Visible = False
            cmdRiepilogoIVA.Visible = False
            ' Order matters: this may hide GB_REGIVAORD, but the next line shows it again whenever
            ' GB_SEMPLIFICATA is hidden. For example, IsTaxExempt False with CacheMinutes 4 leaves
            ' it visible. It stays hidden only when IsTaxExempt is True and ReportOwnerText
            ' differs from the string.
            If SessionState.AppState.ReportOwnerText <> Resources2.StringTable.GetString2(360) Then GB_REGIVAORD.Visible = False
            If GB_SEMPLIFICATA.Visible = False Then GB_REGIVAORD.Visible = True
        End If

    End Sub

End Class
End Namespace
