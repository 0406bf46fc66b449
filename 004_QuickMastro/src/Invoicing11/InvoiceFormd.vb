' Loads one stored document of the requested type and year into the invoice form: its header
' fields, its line items into the flexFatture grid and the Items, ItemQuantities and ItemFlags
' arrays, its totals and up to four installments. LoadInvoice first reads a settings record chosen
' by ActionKind from a per-year table, then opens the document table for that type and year,
' either through a BatchRunner method for the ClientNote year or through an index file path built
' for an earlier year. It then seeks the document number and walks forward through the consecutive
' records that share that key, with each record adding up to sixteen lines after the rows already
' in the grid. All reads go through the ApolloAPI current work area, so each open, seek, read and
' close must happen in the order shown. Once the records are read, the payment code is looked up
' and totals and installments are recalculated.
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel.Tables
Imports System.IO
Imports System.Xml.XPath
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports System.Web.Services.Protocols
Imports System.Net.NetworkInformation.NetworkInterface
Imports Apollo
Imports System.Security.Cryptography.X509Certificates
Imports System.Drawing.Printing
Imports System.Web
Imports System.CodeDom.Compiler
Imports System.Web.Services
Imports System.ComponentModel
Imports System.Web.Services.Description
Imports System.Xml.Serialization
Imports System.IO.Compression
Imports ICSharpCode.SharpZipLib.Zip
Imports Microsoft.SqlServer.Server
Imports System.Runtime.InteropServices.ComTypes
Imports System.Net.Mail
Imports System.Net.NetworkInformation
Imports Newtonsoft.Json
Imports ZXing
Imports System.Drawing.Drawing2D
Imports Newtonsoft.Json.Linq
Imports DocumentoCommerciale
Imports System.Drawing.Text
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Security.Policy
Imports MigraDoc
Imports Microsoft.Web.WebView2.Core
Imports System.Net.Http
Imports GemBox
Imports GemBox.Email
Imports GemBox.Email.Smtp
Imports QuickMastro
Imports Data
Imports Formatting
Imports Resources2
Imports SessionState

Namespace Invoicing11
Partial Class InvoiceForm
    Inherits Form

    ''' <summary>Field 90972 of the settings record LoadInvoice reads for a quote (type 54278).</summary>
    Private ArticleReference As String = ""

    ''' <summary>
    ''' Reads the document numbered invoiceNumber of documentType from the tables for year. The mode
    ''' parameter is not read here. On a bad year, a missing file or an unknown number, it shows a
    ''' message and returns early; any header fields already filled stay filled.
    ''' </summary>
    Private Sub LoadInvoice(ByVal invoiceNumber As Integer, ByVal documentType As String, Optional ByVal mode As String = "S", Optional ByVal year As String = "")
        Dim i As Integer
        Dim f As Integer
        Dim lastRow As Integer
        Dim j As Integer
        Dim y As Integer
        Dim row As Integer
        Dim itemIndex As Integer
        Dim rowData As String
        Dim rowKey As String
        Dim rowType As String
        Dim bankIndexText As String
        Dim bankIndex As Integer
        Dim firstEmptyRow As Integer
        Dim selectedRow As Integer
        Dim recordOffset As Integer
        Dim queryResult As Integer
        Dim queryCount As Integer
        Dim dueField As String
        Dim rateField As String
        Dim dueDate As String
        Dim rateAmount As Decimal
        Dim quotedYear As String
        Dim indexPath As String = ""

        Dim searchKey As String
        Dim invoiceKey As String
        Dim recordNumber As Integer
        Dim description As String
        Dim basePath As String
        Dim fileHandle As Integer
        Dim firstDueDate As String = ""
        fileHandle = 0
        ' Val gives zero for empty or non-numeric text, so a blank year is rejected here before
        ' any table is opened.
        If Val(year) = 0 Then MsgBox(StringTable.GetString2(59630), vbInformation, "") : Exit Sub

        ' The parts are joined with no separators added. The same AppState prefix is reused below
        ' for each archive index path, with only the folder part changing.
        basePath = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.BaseFolder + year
        If Not (File.Exists(basePath + StringTable.GetString2(90252))) Then MsgBox(StringTable.GetString2(90896) + basePath, vbCritical, StringTable.GetString2(1720)) : Exit Sub
        ' The handle is kept in BatchRunner.ScanOffsetTertiary, and the sx_Go and sx_GetString
        ' calls that follow read from this settings table.
        BatchRunner.ScanOffsetTertiary = BatchRunner.TryOpenUniqueFile(basePath, "", StringTable.GetString2(396))
        description = ""
        If documentType = StringTable.GetString2(54278) Then
            ' ActionKind selects the settings record here and, further down, which of four tables
            ' is opened for the document type.
            recordNumber = ActionKind
            ApolloAPI.sx_Go(Val(recordNumber))
            ArticleReference = ApolloAPI.sx_GetString(StringTable.GetString2(90972)).Trim
            description = ApolloAPI.sx_GetString(StringTable.GetString2(77974)).Trim
        End If
        If documentType = StringTable.GetString2(54286) Then
            recordNumber = ActionKind
            ApolloAPI.sx_Go(Val(recordNumber))
            description = ApolloAPI.sx_GetString(StringTable.GetString2(77052)).Trim
            ' The second settings record is offset from ActionKind: by 4 for this type and by 8
            ' for the 50548/50566 types. For example, ActionKind 2 reads record 6 here and record
            ' 10 for those types.
            recordNumber = ActionKind + 4
            ApolloAPI.sx_Go(Val(recordNumber))
            ExchangeRateText = ApolloAPI.sx_GetString(StringTable.GetString2(90972)).Trim
        End If
        If documentType = StringTable.GetString2(50548) Or documentType = StringTable.GetString2(50566) Then
            recordNumber = ActionKind + 8
            ApolloAPI.sx_Go(Val(recordNumber))
            BankCode = ApolloAPI.sx_GetString(StringTable.GetString2(90972)).Trim
            description = ApolloAPI.sx_GetString(StringTable.GetString2(77052)).Trim
        End If

        ' Field 90972 is re-read from whichever record recordNumber last pointed at. For the 54286
        ' type that is ActionKind+4, so OriginalInvoiceNumber matches ExchangeRateText. For the
        ' 54278 type it matches ArticleReference.
        ApolloAPI.sx_Go(Val(recordNumber))
        OriginalInvoiceNumber = ApolloAPI.sx_GetString(StringTable.GetString2(90972)).Trim

        ' The settings table is closed before the document table is opened, so the reads below act
        ' on the document table alone.
        ApolloAPI.sx_Close()

        ' For the 50566 type, the value read above is discarded and both fields get the same fixed
        ' string.
        If documentType = StringTable.GetString2(50566) Then
            OriginalInvoiceNumber = StringTable.GetString2(90996)
            AgentCode = StringTable.GetString2(90996)
        End If


        ' The prefix is added only when a description was read, so an empty description stays
        ' empty.
        If description <> "" Then description = StringTable.GetString2(666) + Trim(description)
        ' The same formatted text is used both for sx_Seek and for the per-record key comparison,
        ' so it must match how keys are stored in the table.
        invoiceKey = invoiceNumber.ToString(StringTable.GetString2(894))
        searchKey = invoiceKey
        If documentType = StringTable.GetString2(54278) Then
            ' For the ClientNote year the table is opened by a BatchRunner method chosen by
            ' ActionKind. Any other year uses an index file named from a per-ActionKind folder
            ' plus the year. If ActionKind is outside 1 to 4, the archive branch leaves indexPath
            ' empty, File.Exists fails, and the method exits with the message.
            If year = AppState.ClientNote Then
                Select Case ActionKind
                    Case 1
                        BatchRunner.OpenReportExtraColumnAETable("", True)
                    Case 2
                        BatchRunner.OpenReportExtraColumnAATable("", True)
                    Case 3
                        BatchRunner.OpenReportExtraColumnASTable("", True)
                    Case 4
                        BatchRunner.OpenReportExtraColumnATTable("", True)
                End Select
            Else
                Select Case ActionKind
                    Case 1
                        indexPath = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonIgnoreText + year + StringTable.GetString2(90252)
                    Case 2
                        indexPath = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonGridText + year + StringTable.GetString2(90252)
                    Case 3
                        indexPath = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonTodayText + year + StringTable.GetString2(90252)
                    Case 4
                        indexPath = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonWeekText + year + StringTable.GetString2(90252)
                End Select
                ' A missing archive file closes every open area, returns focus to the number box
                ' and leaves the grid untouched.
                If Not (File.Exists(indexPath)) Then MsgBox(StringTable.GetString2(90264) + indexPath + StringTable.GetString2(90300) + year, vbCritical, StringTable.GetString2(1720)) : ApolloAPI.sx_CloseAll() : InvoiceNumberTextBox.Focus() : Exit Sub
                fileHandle = BatchRunner.TryOpenUniqueFile(indexPath, "", StringTable.GetString2(396))
                ' Sets the order to tag 30350 so the sx_Seek below searches on that index. Tables
                ' opened in the ClientNote branch are used in whatever order their BatchRunner
                ' method leaves them.
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            End If
        End If
        ' Same pattern as the 54278 block, with a different BatchRunner method or archive folder
        ' for each ActionKind value.
        If documentType = StringTable.GetString2(54286) Then
            If year = AppState.ClientNote Then
                Select Case ActionKind
                    Case 1
                        BatchRunner.OpenReportExtraColumnADTable("", True)
                    Case 2
                        BatchRunner.AcquireOrderLock("")
                    Case 3
                        BatchRunner.OpenReportExtraColumnAPTable("", True)
                    Case 4
                        BatchRunner.RunScanSequence("", True)
                End Select
            Else
                Select Case ActionKind
                    Case 1
                        indexPath = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonAllText + year + StringTable.GetString2(90252)
                    Case 2
                        indexPath = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonChartText + year + StringTable.GetString2(90252)
                    Case 3
                        indexPath = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonYesterdayText + year + StringTable.GetString2(90252)
                    Case 4
                        indexPath = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonMonthText + year + StringTable.GetString2(90252)
                End Select

                If Not (File.Exists(indexPath)) Then MsgBox(StringTable.GetString2(90264) + indexPath + StringTable.GetString2(90300) + year, vbCritical, StringTable.GetString2(1720)) : ApolloAPI.sx_CloseAll() : InvoiceNumberTextBox.Focus() : Exit Sub
                fileHandle = BatchRunner.TryOpenUniqueFile(indexPath, "", StringTable.GetString2(396))
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            End If
        End If
        ' Same pattern for the 50548 type.
        If documentType = StringTable.GetString2(50548) Then
            If year = AppState.ClientNote Then
                Select Case ActionKind
                    Case 1
                        BatchRunner.RunOrderFive("", True)
                    Case 2
                        BatchRunner.OpenReportExtraColumnBBTable("", True)
                    Case 3
                        BatchRunner.OpenReportExtraColumnBFTable("", True)
                    Case 4
                        BatchRunner.OpenReportExtraColumnBGTable("", True)
                End Select
            Else
                Select Case ActionKind
                    Case 1
                        indexPath = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonLinkText + year + StringTable.GetString2(90252)
                    Case 2
                        indexPath = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonSplitText + year + StringTable.GetString2(90252)
                    Case 3
                        indexPath = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonUnlinkText + year + StringTable.GetString2(90252)
                    Case 4
                        indexPath = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonRelinkText + year + StringTable.GetString2(90252)
                End Select
                If Not (File.Exists(indexPath)) Then MsgBox(StringTable.GetString2(90264) + indexPath + StringTable.GetString2(90300) + year, vbCritical, StringTable.GetString2(1720)) : ApolloAPI.sx_CloseAll() : InvoiceNumberTextBox.Focus() : Exit Sub
                fileHandle = BatchRunner.TryOpenUniqueFile(indexPath, "", StringTable.GetString2(396))
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            End If
        End If
        ' Same pattern for the 50566 type.
        If documentType = StringTable.GetString2(50566) Then
            If year = AppState.ClientNote Then
                Select Case ActionKind
                    Case 1
                        BatchRunner.RunTertiaryScanWithRetry("", True)
                    Case 2
                        BatchRunner.RunQuaternaryScanWithRetry("", True)
                    Case 3
                        BatchRunner.RunQuinaryScanWithRetry("", True)
                    Case 4
                        BatchRunner.RunSenaryScanWithRetry("", True)
                End Select
            Else
                Select Case ActionKind
                    Case 1
                        indexPath = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonReturnText + year + StringTable.GetString2(90252)
                    Case 2
                        indexPath = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonBookText + year + StringTable.GetString2(90252)
                    Case 3
                        indexPath = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonShipText + year + StringTable.GetString2(90252)
                    Case 4
                        indexPath = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonRestoreText + year + StringTable.GetString2(90252)
                End Select
                If Not (File.Exists(indexPath)) Then MsgBox(StringTable.GetString2(90264) + indexPath + StringTable.GetString2(90300) + year, vbCritical, StringTable.GetString2(1720)) : ApolloAPI.sx_CloseAll() : InvoiceNumberTextBox.Focus() : Exit Sub
                fileHandle = BatchRunner.TryOpenUniqueFile(indexPath, "", StringTable.GetString2(396))
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            End If
        End If
        ' Any occurrence of string 1978 is stripped from year, and year is then wrapped in that
        ' string and appended to expression 91022. The result is used both as a filter and as a
        ' query on the document table.
        If AppState.UnitOfMeasure <> StringTable.GetString2(360) Then
            quotedYear = StringTable.GetString2(1978) + Replace(year, StringTable.GetString2(1978), "") + StringTable.GetString2(1978)
            Dim filterExpr As String = StringTable.GetString2(91022) + quotedYear
            ApolloAPI.sx_SetFilter(filterExpr)
            queryResult = ApolloAPI.sx_Query(filterExpr)
            queryCount = ApolloAPI.sx_QueryRecCount()
        End If

        ' sx_Seek returns zero when no record has the key. In that case the table is closed, a
        ' message names the number and year, and nothing is loaded.
        If ApolloAPI.sx_Seek(invoiceKey) = 0 Then ApolloAPI.sx_Close() : MsgBox(StringTable.GetString2(62906) + invoiceKey + StringTable.GetString2(480) + year, vbExclamation, StringTable.GetString2(1720)) : InvoiceNumberTextBox.Focus() : Exit Sub
        ' recordOffset starts at 1 and grows by 15 per record read. The loop stops matching once
        ' it reaches 1465.
        recordOffset = 1
        Dim firstRecord As Boolean = True
        Dim sign As Short = 1
        selectedRow = 1
        ' Starting at the seek position, each following record with the same key adds another
        ' block of lines. The loop ends at the first record with a different key, at end of file,
        ' or at the offset cap.
        Do
            rowKey = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(29616)))

            sign = 1

            rowType = ApolloAPI.sx_GetString(StringTable.GetString2(61138))
            ' When the record's stored type differs from the requested documentType, sign becomes
            ' -1. It is applied only to the value placed in Field12 and grid column 2.
            If documentType <> rowType Then sign = -1
            firstDueDate = ""
            If documentType = StringTable.GetString2(50548) Or documentType = StringTable.GetString2(50566) Then firstDueDate = ApolloAPI.sx_GetString(StringTable.GetString2(91072)).Trim

            ' Header fields are rewritten by every matching record, so the last record of the
            ' document decides their final values.
            If rowKey = searchKey And recordOffset < 1465 Then
                txtCliente.Text = ApolloAPI.sx_GetString(StringTable.GetString2(29648)).Trim
                mskDeskConto.Text = ApolloAPI.sx_GetString(StringTable.GetString2(29926)).Trim
                mskDeskContoExtra.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91086)).Trim
                _txtIndirizzo_0.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91106)).Trim
                _txtIndirizzo_1.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91130)).Trim
                _txtIndirizzo_2.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91154)).Trim
                txtDestina0.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91178)).Trim
                txtDestina1.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91198)).Trim
                txtIndirizzoDesti0.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91218)).Trim
                txtIndirizzoDesti1.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91240)).Trim
                txtIndirizzoDesti2.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91262)).Trim
                cmbPagamento.Text = ApolloAPI.sx_GetString(StringTable.GetString2(90406)).Trim
                txtCodPagamento.Text = ApolloAPI.sx_GetString(StringTable.GetString2(90428)).Trim
                cmbVettore.Text = ApolloAPI.sx_GetString(StringTable.GetString2(85936)).Trim

                Dim notes As String = ApolloAPI.sx_GetString(StringTable.GetString2(29676))

                cmbPagamento.Text = ApolloAPI.sx_GetString(StringTable.GetString2(90406))

                ' Notes are appended rather than replaced: existing text, then separator 480, then
                ' the record's note, all trimmed. Every matching record therefore adds its note.
                ' When IsReadOnly is set, the notes and both tax-code boxes are left as they were.
                If IsReadOnly = False Then
                    txtNOTE1.Text = Trim(txtNOTE1.Text + StringTable.GetString2(480) + Trim(ApolloAPI.sx_GetString(StringTable.GetString2(29694))))
                    txtNOTE2.Text = Trim(txtNOTE2.Text + StringTable.GetString2(480) + Trim(ApolloAPI.sx_GetString(StringTable.GetString2(91306))))
                    txtNOTE3.Text = Trim(txtNOTE3.Text + StringTable.GetString2(480) + Trim(ApolloAPI.sx_GetString(StringTable.GetString2(91320))))
                    txtCodFiscale.Text = ApolloAPI.sx_GetString(StringTable.GetString2(29946)).Trim
                    txtPIVA.Text = ApolloAPI.sx_GetString(StringTable.GetString2(29970)).Trim
                End If

                ' The bank combo is set only from the first matching record. A stored "3" selects
                ' index 2, and "0" is treated as 1 and selects index 0. An index beyond the
                ' combo's items is ignored.
                If firstRecord Then
                    bankIndexText = ApolloAPI.sx_GetString(StringTable.GetString2(91334)).Trim
                    If bankIndexText <> "" Then
                        bankIndex = Val(ApolloAPI.sx_GetString(StringTable.GetString2(91334)).Trim)
                        If bankIndex = 0 Then bankIndex = 1
                        If cmbContoBancarioPG.Items.Count > bankIndex - 1 Then cmbContoBancarioPG.SelectedIndex = bankIndex - 1
                    End If
                End If

                ' Finds the first grid row whose column 0 is blank, so new lines go after any rows
                ' already present. If there is no blank row, the default of 1481 triggers the
                ' limit message below.
                firstEmptyRow = 1481
                With flexFatture
                    For row = 0 To .RowCount - 1
                        If Trim(.TextMatrix(row, 0)) = "" Then firstEmptyRow = row : selectedRow = firstEmptyRow : Exit For
                    Next
                End With
                ' When there is no room, the method stops after showing the message and closing
                ' all areas. Header fields already set by this record stay set.
                If firstEmptyRow >= 1480 Then
                    MsgBox(StringTable.GetString2(62208) + CShort(1480).ToString + StringTable.GetString2(91358), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    ApolloAPI.sx_CloseAll()
                    Exit Sub
                End If

                If firstRecord Then firstRecord = False
                ' Each record holds sixteen line slots, numbered 1 to 16 by itemIndex. Each slot
                ' is read from a field named prefix 29806 plus the index formatted with string
                ' 498.
                For j = recordOffset To recordOffset + 15
                    itemIndex = 1 + (j - recordOffset)
                    With flexFatture
                        rowData = ApolloAPI.sx_GetString(StringTable.GetString2(29806) + itemIndex.ToString(StringTable.GetString2(498)))
                        ' rowData is fixed-width. Positions 1–13 and 14–83 hold the code and text.
                        ' Numbers are read from 84, 100, 121, 137, 153 and 161, and single flag
                        ' characters from 120 and 160.
                        Items(itemIndex).Field1 = Trim(Mid(rowData, 1, 13))
                        Items(itemIndex).Field2 = Trim(Mid(rowData, 14, 70))

                        ' A slot with a blank code is reset to defaults and not written to the
                        ' grid. firstEmptyRow is not advanced, so the loaded lines stay
                        ' contiguous.
                        If Trim(Items(itemIndex).Field1) = "" Then
                            Items(itemIndex).Field3 = ""
                            Items(itemIndex).Field4 = ""
                            Items(itemIndex).Field12 = ""
                            Items(itemIndex).Field6 = ""
                            Items(itemIndex).Field7 = StringTable.GetString2(1580)
                            Items(itemIndex).Field8 = ""
                            Items(itemIndex).Field10 = ""
                            Items(itemIndex).Field9 = ""
                            Items(itemIndex).Field11 = StringTable.GetString2(1580)
                            ItemQuantities(itemIndex) = 0
                            ItemFlags(itemIndex) = 0
                        Else
                            ItemQuantities(itemIndex) = ApolloAPI.sx_GetDouble(StringTable.GetString2(29994) + itemIndex.ToString)
                            ItemFlags(itemIndex) = AmountFormatter.ParseRoundedInt(ApolloAPI.sx_GetString(StringTable.GetString2(29026) + itemIndex.ToString(StringTable.GetString2(498))))
                            ' A negative flag is forced to 1. A zero flag stays zero and leaves
                            ' column 13 blank.
                            If ItemFlags(itemIndex) < 0 Then ItemFlags(itemIndex) = 1
                            Items(itemIndex).Field3 = AmountFormatter.FormatDecimal(Val(Mid(rowData, 84, 16)), 2)
                            ' Field10 is formatted to two decimals only when the value at position
                            ' 100 is non-zero. Otherwise the raw 16 characters from position 137
                            ' are kept untrimmed.
                            If Val(Mid(rowData, 100, 10)) <> 0 Then
                                Items(itemIndex).Field4 = Trim(Mid(rowData, 100, 10))
                                Items(itemIndex).Field10 = AmountFormatter.FormatDecimal(Val(Mid(rowData, 137, 16)), 2)
                            Else
                                Items(itemIndex).Field4 = Trim(Mid(rowData, 100, 10))
                                Items(itemIndex).Field10 = Mid(rowData, 137, 16)
                            End If
                            ' The seven characters at 161 are multiplied by sign. For example, a
                            ' stored 3 on a record of another type becomes -3 in column 2.
                            Items(itemIndex).Field12 = AmountFormatter.NormalizeDecimalText(Val(Mid(rowData, 161, 7)) * sign)
                            Items(itemIndex).Field6 = Trim(Mid(rowData, 115, 5))

                            If Mid(rowData, 120, 1) = StringTable.GetString2(1580) Then
                                Items(itemIndex).Field7 = StringTable.GetString2(1580)
                            Else
                                Items(itemIndex).Field7 = StringTable.GetString2(16796)
                            End If

                            ' The decimal places for Field8 come from AppState.PaymentTermsDays
                            ' rather than the fixed 2 used for the other amounts.
                            Items(itemIndex).Field8 = AmountFormatter.FormatDecimal(Val(Mid(rowData, 121, 16)), AppState.PaymentTermsDays)
                            Items(itemIndex).Field9 = Trim(Mid(rowData, 153, 7))
                            If Mid(rowData, 160, 1) = StringTable.GetString2(1580) Then
                                Items(itemIndex).Field11 = StringTable.GetString2(1580)
                            Else
                                Items(itemIndex).Field11 = StringTable.GetString2(16796)
                            End If
                            ' Grid columns are filled out of field order: 0 code, 1 text, 2
                            ' Field12, 3 Field6, 4 Field8, 5 Field3, 6 Field4, 7 Field10, 9 and 10
                            ' flags, 11 quantity, 13 flag number.
                            .TextMatrix(firstEmptyRow, 0) = Items(itemIndex).Field1
                            .TextMatrix(firstEmptyRow, 1) = Items(itemIndex).Field2
                            .TextMatrix(firstEmptyRow, 5) = Items(itemIndex).Field3
                            .TextMatrix(firstEmptyRow, 6) = Items(itemIndex).Field4
                            ' A non-blank default code box overrides column 6 for every loaded
                            ' line, while Items keeps the stored Field4.
                            If Trim(txtCodIVAPredf.Text) <> "" Then .TextMatrix(firstEmptyRow, 6) = txtCodIVAPredf.Text
                            .TextMatrix(firstEmptyRow, 7) = Items(itemIndex).Field10
                            .TextMatrix(firstEmptyRow, 2) = Items(itemIndex).Field12
                            .TextMatrix(firstEmptyRow, 3) = Items(itemIndex).Field6
                            .TextMatrix(firstEmptyRow, 4) = Items(itemIndex).Field8
                            ' Items stores string 1580 or 16796 for these flags, but the grid
                            ' shows 1580 or 8578, so the two representations differ.
                            If Items(itemIndex).Field7 = StringTable.GetString2(1580) Then
                                .TextMatrix(firstEmptyRow, 9) = StringTable.GetString2(1580)
                            Else
                                .TextMatrix(firstEmptyRow, 9) = StringTable.GetString2(8578)
                            End If

                            If Items(itemIndex).Field11 = StringTable.GetString2(1580) Then
                                .TextMatrix(firstEmptyRow, 10) = StringTable.GetString2(1580)
                            Else
                                .TextMatrix(firstEmptyRow, 10) = StringTable.GetString2(8578)
                            End If

                            If ItemQuantities(itemIndex) <> 0 Then
                                .TextMatrix(firstEmptyRow, 11) = AmountFormatter.FormatDecimal(ItemQuantities(itemIndex), 2)
                            Else
                                .TextMatrix(firstEmptyRow, 11) = ""
                            End If
                            If ItemFlags(itemIndex) <> 0 Then
                                .TextMatrix(firstEmptyRow, 13) = ItemFlags(itemIndex).ToString
                            Else
                                .TextMatrix(firstEmptyRow, 13) = ""
                            End If
                            ' Reaching 1480 stops loading partway through a record. Rows already
                            ' written stay in the grid, and the totals and installments for that
                            ' record are not read.
                            firstEmptyRow += 1
                            If firstEmptyRow >= 1480 Then
                                MsgBox(StringTable.GetString2(62208) + CShort(1480).ToString + StringTable.GetString2(91358), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                ApolloAPI.sx_CloseAll()
                                Exit Sub
                            End If
                        End If
                    End With
                Next
                ' Totals are overwritten by every matching record, so the last record's values
                ' remain. TotalWithholding is read from the same field, 91488, as
                ' txtImponibileRivalsa.
                txtImponibileRivalsa.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(91488)), 2)
                txtNonImponibile.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(30010)), 2)
                txtIVA.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(28908)), 2)
                txtImponibile.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(30032)), 2)
                txtTotFattura.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(30056)), 2)
                txtRitenuta.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(91512)), 2)
                txtContributi.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(91532)), 2)
                txtRivalsa.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(91556)), 2)
                txtNetto.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(91574)), 2)

                TotalWithholding = ApolloAPI.sx_GetDouble(StringTable.GetString2(91488))
                TotalTaxable = ApolloAPI.sx_GetDouble(StringTable.GetString2(91664))
                TotalVat = ApolloAPI.sx_GetDouble(StringTable.GetString2(91688))

                Dim quoteReference As String = ApolloAPI.sx_GetString(StringTable.GetString2(59848))

                ' For y from 0 to 3, the field names get the suffix 1 to 4 and fill controls 0 to
                ' 3. A blank due date unchecks the box, puts AppState.CurrentDateTimeText in the
                ' date box, and sets the rate to string 31134.
                If documentType = StringTable.GetString2(50566) Or documentType = StringTable.GetString2(50548) Or documentType = StringTable.GetString2(54286) Or documentType = StringTable.GetString2(54278) Then
                    For y = 0 To 3
                        dueField = StringTable.GetString2(91072) & (y + 1).ToString
                        rateField = StringTable.GetString2(91760) & (y + 1).ToString
                        dueDate = ApolloAPI.sx_GetString(dueField).Trim
                        rateAmount = ApolloAPI.sx_GetDouble(rateField)
                        If y = 0 Then
                            If dueDate = "" Then
                                chkScade0.Checked = False
                                txtScade0.Text = AppState.CurrentDateTimeText
                                txtRataScad0.Text = StringTable.GetString2(31134)
                            Else
                                chkScade0.Checked = True
                                txtScade0.Text = dueDate
                                txtRataScad0.Text = AmountFormatter.FormatDecimal(rateAmount, 2)
                            End If
                        End If
                        If y = 1 Then
                            If dueDate = "" Then
                                chkScade1.Checked = False
                                txtScade1.Text = AppState.CurrentDateTimeText
                                txtRataScad1.Text = StringTable.GetString2(31134)
                            Else
                                chkScade1.Checked = True
                                txtScade1.Text = dueDate
                                txtRataScad1.Text = AmountFormatter.FormatDecimal(rateAmount, 2)
                            End If
                        End If
                        If y = 2 Then
                            If dueDate = "" Then
                                chkScade2.Checked = False
                                txtScade2.Text = AppState.CurrentDateTimeText
                                txtRataScad2.Text = StringTable.GetString2(31134)
                            Else
                                chkScade2.Checked = True
                                txtScade2.Text = dueDate
                                txtRataScad2.Text = AmountFormatter.FormatDecimal(rateAmount, 2)
                            End If
                        End If
                        If y = 3 Then
                            If dueDate = "" Then
                                chkScade3.Checked = False
                                txtScade3.Text = AppState.CurrentDateTimeText
                                txtRataScad3.Text = StringTable.GetString2(31134)
                            Else
                                chkScade3.Checked = True
                                txtScade3.Text = dueDate
                                txtRataScad3.Text = AmountFormatter.FormatDecimal(rateAmount, 2)
                            End If
                        End If
                    Next
                End If
            Else
                ' The first record with a different key, or a record reached past the offset cap,
                ' ends the loop before any skip, so no data from it is loaded.
                Exit Do
            End If

            ' Moves to the next record and stops at end of file. Otherwise the offset advances by
            ' 15 for the next pass.
            ApolloAPI.sx_Skip(1)
            If ApolloAPI.sx_Eof() Then
                Exit Do
            End If
            recordOffset += 15
            i += 1
        Loop
        ApolloAPI.sx_Close()
        ' firstEmptyRow points one past the last written row, so lastRow is the index of the last
        ' loaded line.
        lastRow = firstEmptyRow - 1

        ' Runs after every line and total has been placed, and before the payment-code lookup and
        ' the recalculations.
        ApplyInvoiceAdjustments()
        ' With a payment code, the tertiary table is opened and searched. When found, its
        ' description is shown. For types other than 50566, 50548 and 54286, LoadInstallments,
        ' UpdateDueDays 0–3 and CheckInstallmentRates(0) then run after the installment values
        ' read from the record. When not found, the description box is cleared.
        If Trim(txtCodPagamento.Text) <> "" Then
            BatchRunner.OpenReportTertiaryTable("", True)

            If ApolloAPI.sx_Seek(Trim(txtCodPagamento.Text)) Then
                txtDeskCodPagamento.Text = ApolloAPI.sx_GetString(StringTable.GetString2(44606)).Trim
                ApolloAPI.sx_Close()
                If documentType <> StringTable.GetString2(50566) And documentType <> StringTable.GetString2(50548) And documentType <> StringTable.GetString2(54286) Then
                    LoadInstallments()
                    For f = 0 To 3
                        UpdateDueDays(CShort(f))
                    Next
                    CheckInstallmentRates(0)
                End If
            Else
                txtDeskCodPagamento.Text = ""
            End If
            ' Closes the payment table on the not-found path, where the found branch's close did
            ' not run.
            ApolloAPI.sx_Close()
        End If

        ' Recalculation of totals and all four installments runs last, after adjustments and the
        ' payment lookup, so it sees the grid as loaded.
        RecalculateTotals(False)
        RecalculateInstallments(0) : RecalculateInstallments(1) : RecalculateInstallments(2) : RecalculateInstallments(3)

        ' Puts the grid cursor on the first blank row after the loaded lines. If no row is blank,
        ' the cursor goes to row 0.
        selectedRow = 0
        For f = 0 To flexFatture.RowCount - 1
            If Trim(flexFatture.TextMatrix(f, 0)) = "" Then selectedRow = f : Exit For
        Next
        flexFatture.Row = selectedRow : flexFatture.Col = 0
    End Sub


End Class
End Namespace
