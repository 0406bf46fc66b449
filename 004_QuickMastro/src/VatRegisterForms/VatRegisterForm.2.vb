' Shows VAT register rows in gridRegIVA for a date range and register choice, and lets the user
' mark rows, delete their records, generate invoices from them, or export the grid to a file. Load
' sizes the form, sets default dates, register option and recurrence list, then calls
' ConfigureVatGrid followed by LoadRegistryReport. Every action that changes data or the range
' ends with that same pair. Column 0 of each row holds one of two StringTable strings, and delete
' and generate act only on rows whose column 0 equals string 8578, the one CheckAll writes when
' checked. StartDate and EndDate are shared with the reload pair and are set from the masked boxes
' before it runs.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports ControlTheming
Imports AmountTools
Imports CsvSupport
Imports Accounting
Imports Invoicing11
Imports Data

Namespace VatRegisterForms
    Partial Friend Class VatRegisterForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Set to 1 on load and handed to the recurring-orders dialog as its register number.
        ''' </summary>
        Public RegisterNumber As Object
        ''' <summary>
        ''' Declared with upper bound 30, so it has 31 slots (0 to 30), while each array below has
        ''' 3001 slots (0 to 3000).
        ''' </summary>
        Private DailyTotals(30) As Double
        Private ContractRows(3000) As RecordExporter.StringLayoutTwo
        Private Amounts(3000) As Double
        Private RowObjects(3000) As Object
        Private EndDates(3000) As Object
        Private RenewalFlags(3000) As String
        Private AddValues(3000) As Object
        Private ContractTypes(3000) As String

        Public Sub New()
            InitializeComponent()
        End Sub

        ''' <summary>
        ''' Runs whenever CheckAll changes state and rewrites the mark column from row 2 down; rows
        ''' 0 and 1 are never touched. The guard needs at least three rows, so with RowCount 5 rows
        ''' 2, 3 and 4 are rewritten.
        ''' </summary>
        Private Sub FillRowLabels(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckAll.CheckStateChanged
            Dim i As Object
            Dim ValSeleziona As Object

            With gridRegIVA
                If (.RowCount - 1) > 1 Then
                    ValSeleziona = StringTable.GetString2(1580)
                    If CheckAll.CheckState = CheckState.Checked Then ValSeleziona = StringTable.GetString2(8578)
                    For i = 2 To .RowCount - 1
                        ' A row with a blank column 1 is cleared rather than marked, so it can
                        ' never be picked up by delete or generate.
                        If Trim(.TextMatrix(i, 1)) = "" Then
                            .TextMatrix(i, 0) = ""
                        Else
                            .TextMatrix(i, 0) = ValSeleziona
                        End If
                    Next
                End If
            End With
        End Sub

        ''' <summary>
        ''' Choosing all registers disables the four register option buttons at indexes 0 to 3, and
        ''' clearing it enables them again.
        ''' </summary>
        Private Sub ToggleRegistryButtons(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkTuttiRegistri.CheckStateChanged
            If chkTuttiRegistri.CheckState = CheckState.Checked Then
                GetOptionRegister()(0).Enabled = False
                GetOptionRegister()(1).Enabled = False
                GetOptionRegister()(2).Enabled = False
                GetOptionRegister()(3).Enabled = False
            Else
                GetOptionRegister()(0).Enabled = True
                GetOptionRegister()(1).Enabled = True
                GetOptionRegister()(2).Enabled = True
                GetOptionRegister()(3).Enabled = True
            End If
        End Sub

        ''' <summary>
        ''' Opens the recurring-orders dialog in non-modify mode with the current register number,
        ''' and GetLastDocNum runs before the dialog is shown.
        ''' </summary>
        Private Sub OpenRecurringOrders(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddOrdine.Click
            Dim FTAdd As New frm_FT_Add_OrdiniRicorrenti
            FTAdd.pubModDoc = False
            FTAdd.pubNUMREGISTRO = RegisterNumber
            FTAdd.GetLastDocNum()
            FTAdd.ShowDialog()
            FTAdd.Close()
            FTAdd.Dispose()
            ' Reloads through the date check, so if either date box is invalid the user sees the
            ' date message and the grid is not refreshed.
            ValidateDateRange(Nothing, Nothing)
        End Sub

        ''' <summary>
        ''' Both boxes must parse as dates and the start must not be after the end; otherwise
        ''' StartDate and EndDate keep their previous values and nothing is reloaded.
        ''' </summary>
        Private Sub ValidateDateRange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdApplica.Click
            ' Data Ordine Valida
            If Not IsDate(mskData1.Text) OrElse Not IsDate(mskData2.Text) OrElse CDate(mskData1.Text) > CDate(mskData2.Text) Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(115802),
                                   MsgBoxStyle.Information, StringTable.GetString2(1720))
                Exit Sub
            End If
            ' Data Ordine Valida
            StartDate = mskData1.Text
            EndDate = mskData2.Text

            ConfigureVatGrid()
            LoadRegistryReport()
        End Sub

        ''' <summary>
        ''' The confirmation defaults to No. The guard only requires at least one row, and the scan
        ''' starts at row 0, unlike the marking handler which starts at row 2.
        ''' </summary>
        Private Sub DeleteRegistryEntries(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancella.Click
            Dim Descrizione As String
            Dim ProgressivoNumero As Integer
            Dim i As Integer

            If MsgBoxOverrides.MsgBox(StringTable.GetString2(218048),
                         MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "") = MsgBoxResult.Yes Then

                With gridRegIVA
                    If Not (.RowCount - 1) < 0 Then
                        ' Runs once before the loop, and sx_Close after the loop ends whatever it
                        ' opened for the seeks below.
                        BatchRunner.RunSecondaryScanWithRetry(StringTable.GetString2(70), True)
                        Dim CodArt As String
                        Dim DaMese As String
                        For i = 0 To .RowCount - 1
                            If Trim(.TextMatrix(i, 0)) = StringTable.GetString2(8578) Then

                                Dim DataD As String
                                Dim NumRegD As String
                                Dim GiornoD As Integer
                                Dim KeyUnivoca As String

                                CodArt = Trim(.TextMatrix(i, 2))
                                DaMese = Trim(.TextMatrix(i, 3))
                                NumRegD = .TextMatrix(i, 12)
                                DataD = Trim(Mid$(NumRegD, 1, 10))
                                GiornoD = Val(Mid$(NumRegD, 11, 2))
                                ' The record key joins the trimmed columns 2 and 3, so column 2
                                ' "2" with column 3 "15" seeks "215".
                                KeyUnivoca = CodArt & DaMese
                                If sx_Seek(KeyUnivoca) Then
                                    Descrizione = sx_GetString(StringTable.GetString2(29616))
                                    ProgressivoNumero = (Val(sx_GetString(StringTable.GetString2(29664))))
                                    ' Each match is deleted and packed straight away, one row at a
                                    ' time.
                                    sx_Delete()
                                    sx_Pack()

                                End If
                            End If
                        Next
                        sx_Close()
                        ' The message and the reload follow even when no marked row found a
                        ' record.
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(108348),
                                   MsgBoxStyle.Information, StringTable.GetString2(1720))
                        ConfigureVatGrid()
                        LoadRegistryReport()
                    End If
                End With
            End If
        End Sub

        ''' <summary>
        ''' Generates invoices for marked rows, one InvoiceForm per distinct key, and reports the
        ''' total count that ImportInvoice returns.
        ''' </summary>
        Private Sub RegisterVatRows(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGenera.Click
            Dim i As Integer
            Dim KeyUnivoca As String
            Dim ricrec As Integer
            Dim RiTot As Integer
            RiTot = 0
            Dim azione As Int16
            Dim errcont As String = ""
            azione = 0
            ' The handler shows the error and resumes at the next statement. If ImportInvoice
            ' fails, ricrec keeps the 0 set just before it, so the total is unchanged and the loop
            ' carries on.
            On Error GoTo ERR_VuotaArchivioCliFor
            If MsgBoxOverrides.MsgBox(StringTable.GetString2(218266),
                         MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then

                With gridRegIVA
                    If Not (.RowCount - 1) < 0 Then
                        Dim CodArt As String
                        Dim DaMese As String
                        Dim DataD As String
                        Dim NumRegD As String
                        Dim GiornoD As Integer
                        Dim AnnoRif As String
                        Dim MeseRif As String
                        Dim RegistroMen As String
                        Dim Completato As String

                        For i = 0 To .RowCount - 1
                            If Trim(.TextMatrix(i, 0)) = StringTable.GetString2(8578) Then

                                CodArt = Trim(.TextMatrix(i, 2))
                                DaMese = Trim(.TextMatrix(i, 3))
                                Completato = Trim(.TextMatrix(i, 18))
                                NumRegD = .TextMatrix(i, 12)
                                DataD = Trim(Mid$(NumRegD, 1, 10))
                                GiornoD = Val(Mid$(NumRegD, 11, 2))
                                AnnoRif = Trim(.TextMatrix(i, 13))
                                MeseRif = Trim(.TextMatrix(i, 14))
                                RegistroMen = Trim(.TextMatrix(i, 15))

                                ' A row missing any of columns 13, 14 or 15 gets a message naming
                                ' its columns 3 and 2, but clearing Completato means it is still
                                ' processed below.
                                If AnnoRif = "" Or MeseRif = "" Or RegistroMen = "" Then
                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(218382) & DaMese & StringTable.GetString2(218456) & CodArt,
                                               MsgBoxStyle.Information, StringTable.GetString2(1720))

                                    Completato = ""

                                End If
                                ' Only rows with an empty column 18 are processed.
                                If Completato = "" Then
                                    ' Column 3 must be numeric above 0 and column 2 between 1 and
                                    ' 4, which is also the value given to ActionKind.
                                    If Val(DaMese) > 0 And Val(CodArt) >= 1 And Val(CodArt) <= 4 Then
                                        KeyUnivoca = CodArt & DaMese
                                        ' errcont holds only the last key imported, so only
                                        ' consecutive duplicates are skipped. Keys 215, 215, 316,
                                        ' 215 import 215, skip, import 316, then import 215 again.
                                        If errcont = "" Or KeyUnivoca <> errcont Then

                                            errcont = KeyUnivoca

                                            Dim Ricor As New InvoiceForm
                                            Ricor.ActionKind = Val(CodArt)
                                            ricrec = 0
                                            ricrec = Ricor.ImportInvoice(KeyUnivoca)

                                            RiTot = RiTot + ricrec
                                            Ricor.Close()
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                    ' Reached even when the grid has no rows. A zero total shows a message without
                    ' reloading, and any other total is shown and followed by a reload.
                    If RiTot = 0 Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(218480),
                               MsgBoxStyle.Information, StringTable.GetString2(1720))
                    Else
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(218586) & RiTot & StringTable.GetString2(218682),
                               MsgBoxStyle.Information, StringTable.GetString2(1720))
                        ConfigureVatGrid()
                        LoadRegistryReport()
                    End If
                End With
            End If

            Exit Sub

ERR_VuotaArchivioCliFor:
            MsgBoxOverrides.MsgBox(Err.Description,
                   MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Resume Next
        End Sub

        ''' <summary>
        ''' Height is the main screen height minus 60 and width is capped at 1500, so a 1920 by 1080
        ''' screen gives 1500 by 1020 before positioning at 0, 0.
        ''' </summary>
        Private Sub SizeToScreen()
            Dim ris As Rectangle
            Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
            Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
            Select Case Me.Width
                Case Is > 1500
                    Me.Width = 1500
            End Select
            ris = AppUtilities.PositionForm(Me, 0, 0, True)
        End Sub

        ''' <summary>
        ''' Order matters here: the option, date fields and masks are set before the final reload
        ''' pair, which reads them.
        ''' </summary>
        Private Sub InitializeForm(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
            ' Ridimensione Form
            SizeToScreen()
            ' Variabili
            PageIndex = 1
            RegisterNumber = 1
            ' Check-Boxes
            GetOptionRegister()(0).Checked = True
            ' The shared fields and the mask boxes get the same literal texts, so the first load
            ' matches what the boxes show.
            StartDate = "010115" ' Data Iniziale di Ricerca
            EndDate = "311215" ' Data Finale di Ricerca
            ' Rimpie Control Box dei Periodi di Ricerca
            mskData1.Text = "010115"
            mskData2.Text = "311215"

            ' Elimina Codice Articolo
            txtCodArticolo.Text = ""
            ' Elimina Descrizione Articolo
            txtDeskArticolo.Text = ""
            OptDataIni.Checked = True
            ' opzione tutti registri
            GetOptionRegister()(0).Checked = True
            ' Riempi Combo Tipo Ricorrenze
            Dim i As Integer
            Dim NumVoci As Integer
            Dim sTemp As String
            ' Item 0 comes from string 218750 and is selected at the end. The rest comes from
            ' splitting string 29154 on separator string 31402.
            With cmbRicorrenza
                .Items.Clear()
                i = 1
                .Items.Add(StringTable.GetString2(218750))
                Do
                    NumVoci = InStr(i, StringTable.GetString2(29154), StringTable.GetString2(31402))
                    If NumVoci <= 0 Then Exit Do
                    ' Takes the text from i up to the separator, then i moves one past it, which
                    ' assumes a one-character separator. Only pieces followed by a separator are
                    ' added: "A;B;" gives A and B, while the text after the last separator is
                    ' dropped.
                    sTemp = Mid(StringTable.GetString2(29154), i, NumVoci - i)
                    .Items.Add(sTemp)
                    i = NumVoci + 1
                    If i >= Len(StringTable.GetString2(29154)) Then Exit Do
                Loop
                .SelectedIndex = 0
            End With

            ConfigureVatGrid()
            LoadRegistryReport()

        End Sub

        Private Sub CloseForm(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAnnulla.Click
            Me.Close()
        End Sub

        ''' <summary>
        ''' Exports only when the first tab is selected; on any other tab it returns before any
        ''' dialog opens.
        ''' </summary>
        Private Sub OpenRegistryFile(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdXLS.Click
            Dim OutName As String
            Dim Result As DialogResult

            Dim myDialog As New SaveFileDialog

            myDialog.DefaultExt = "CSV"
            myDialog.Filter = StringTable.GetString2(45016)
            If Me.ssTabRegIVA.SelectedIndex = 0 Then
                ' Takes characters 1-2, 4-5 and 7-10 of ExportDate, dropping characters 3 and 6,
                ' to form the name suffix.
                myDialog.FileName = AppState.DefaultFileName & "\RegistroIVA_" & Mid$(Me.ExportDate, 1, 2) & Mid$(Me.ExportDate, 4, 2) & Mid$(Me.ExportDate, 7, 4)
            Else
                Exit Sub
            End If
            ' From here on, errors from the dialog, the export or the open call are skipped
            ' without a message.
            On Error Resume Next
            Result = myDialog.ShowDialog
            If Result = DialogResult.OK And myDialog.FileName.Trim <> "" Then
                OutName = myDialog.FileName
                ' Apart from the filter, this call differs from the one in the second export
                ' handler only in its tenth argument, True here and False there.
                If ExcelExport.ExportGridToFile(OutName, Me.gridRegIVA, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) = True Then
                    If MsgBoxOverrides.MsgBox(StringTable.GetString2(45114), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then Call AppHelpers.OpenFileExternally(myDialog.FileName, "")
                End If
            End If
        End Sub

        ''' <summary>
        ''' Unlike the first export, this runs on any tab, takes the name suffix from
        ''' AppState.CurrentDateTimeText and sets a dialog title.
        ''' </summary>
        Private Sub OpenRegistryFileAndRefresh(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPdf.Click
            Dim OutName As String
            Dim Result As DialogResult
            Dim myDialog As New SaveFileDialog

            myDialog.FileName = AppState.DefaultFileName & "\RegistroIVA_" & Mid$(AppState.CurrentDateTimeText, 1, 2) & Mid$(AppState.CurrentDateTimeText, 4, 2) & Mid$(AppState.CurrentDateTimeText, 7, 4)
            myDialog.Filter = StringTable.GetString2(103976)
            myDialog.Title = StringTable.GetString2(16970)
            Result = myDialog.ShowDialog
            If Result = DialogResult.OK And myDialog.FileName.Trim <> "" Then
                OutName = myDialog.FileName
                If ExcelExport.ExportGridToFile(OutName, Me.gridRegIVA, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0) = True Then
                    If MsgBoxOverrides.MsgBox(StringTable.GetString2(45114), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then Call AppHelpers.OpenFileExternally(myDialog.FileName, "")
                End If
            End If

            ' The reload runs whether or not the user saved, and an exception is shown as a
            ' message instead of escaping the handler.
            Try
                ConfigureVatGrid()
                LoadRegistryReport()
            Catch ex As Exception
                MsgBoxOverrides.MsgBox(ex.Message,
                       MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            End Try
        End Sub

        ''' <summary>
        ''' Escape, character code 27, closes the form from any focused control that lets the key
        ''' reach the form.
        ''' </summary>
        Private Sub HandleKeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
            Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
            If KeyAscii = System.Windows.Forms.Keys.Escape Then
                Me.Close()
            End If
            ' The character is written back unchanged; only a code of 0 marks the key as handled.
            eventArgs.KeyChar = Chr(KeyAscii)
            If KeyAscii = 0 Then
                eventArgs.Handled = True
            End If
        End Sub

    End Class
End Namespace
