' Handles events on the form's passive-document grids and builds or reads XML through a shared
' namespace manager. A click in column 33 of Flex_NV_Passive opens VatEntryForm as a modal dialog
' for the row's customer and document. The row is then replaced by one row for each of up to five
' non-empty categories the dialog returns, and the grid is re-sorted. Double-click handlers on the
' other grids send a row to helper routines unless the column is excluded, and an end-edit handler
' tidies numeric and date cells. The XML helpers create root and child elements and return node
' text, or an empty string when a lookup fails.
Imports System.ComponentModel
Imports System.Xml
Imports QuickMastro
Imports Formatting
Imports SessionState
Imports VatRegister

Namespace App.Forms.FiscalRepresentative
Partial Friend Class ContributorForm
    Inherits System.Windows.Forms.Form

    Private Sub OnPassiveCellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Flex_NV_Passive.CellClick

        Dim ndc As Integer
        Dim clientCode As String
        Dim documentKey As String
        Dim secondaryCode As String
        Dim documentType As String
        Dim registerIndex As Integer

        Dim code1 As String, description1 As String, tax1 As String, amount1 As String
        Dim code2 As String, description2 As String, tax2 As String, amount2 As String
        Dim code3 As String, description3 As String, tax3 As String, amount3 As String
        Dim code4 As String, description4 As String, tax4 As String, amount4 As String
        Dim code5 As String, description5 As String, tax5 As String, amount5 As String
        Dim returnedClientCode As String
        Dim exitCode As String

        Dim rowCode As String
        Dim rowDescription As String
        Dim rowTax As String
        Dim rowAmount As String

        Dim i As Integer
        Dim col As Integer
        Dim rowIdx As Integer
        Dim found As Integer
        Dim slot As Integer
        Dim indiceRigaInserita As Integer

        ' Only column 33 starts the category split; clicks anywhere else do nothing.
        If Flex_NV_Passive.Col <> 33 Then Exit Sub

        ndc = Flex_NV_Passive.Row

        clientCode = Trim(Flex_NV_Passive.TextMatrix(Flex_NV_Passive.Row, 4))
        documentKey = Trim(Flex_NV_Passive.TextMatrix(Flex_NV_Passive.Row, 3))

        secondaryCode = Trim(Flex_NV_Passive.TextMatrix(Flex_NV_Passive.Row, 15))

        documentType = Trim(Flex_NV_Passive.TextMatrix(Flex_NV_Passive.Row, 30))

        ' Val turns blank or non-numeric text into 0, and the header height is subtracted with a
        ' floor of 0: a cell holding "5" with AppState.HeaderRowHeight 2 gives 3, while "2" or
        ' less gives 0.
        registerIndex = CInt(Val(Trim(Flex_NV_Passive.TextMatrix(Flex_NV_Passive.Row, 11))))
        If registerIndex > AppState.HeaderRowHeight Then
            registerIndex = registerIndex - AppState.HeaderRowHeight
        Else
            registerIndex = 0
        End If

        ' The DateFormatter is used here only for its Format method, which lays out the returned
        ' numbers with N_FORMATO_NUMERI.
        Dim objSc As New DateFormatter
        Dim Frms As New VatEntryForm
        With Frms
            .DefaultEndDate = documentKey
            ' The period code defaults to CP_NOTE_CREDITO and changes to CP_FATTURE only when the
            ' type in column 30 equals it.
            .PeriodCode = CP_NOTE_CREDITO
            If documentType = CP_FATTURE Then .PeriodCode = CP_FATTURE
            .CustomerId = clientCode
            .txtCliente.Text = clientCode
            .FilterByPeriod = True
            .SearchKey = documentKey

            ' The register combo and the register search both run before ShowDialog, using the
            ' customer and secondary code taken from the clicked row.
            .PopulateRegisterCombo(CShort(registerIndex))

            .SearchRegisters(clientCode, secondaryCode)

            .ShowDialog()

            code1 = .Category1Code
            description1 = .Category1Description
            ' Int rounds down before formatting, so fractions are dropped: 12.7 becomes 12 and
            ' -3.2 becomes -4.
            tax1 = objSc.Format(Int(.Category1Tax), N_FORMATO_NUMERI)
            amount1 = objSc.Format(Int(CDbl(.Category1Amount)), N_FORMATO_NUMERI)

            code2 = .Category2Code
            description2 = .Category2Description
            tax2 = objSc.Format(Int(.Category2Tax), N_FORMATO_NUMERI)
            amount2 = objSc.Format(Int(CDbl(.Category2Amount)), N_FORMATO_NUMERI)

            code3 = .Category3Code
            description3 = .Category3Description
            tax3 = objSc.Format(Int(.Category3Tax), N_FORMATO_NUMERI)
            amount3 = objSc.Format(Int(CDbl(.Category3Amount)), N_FORMATO_NUMERI)

            code4 = .Category4Code
            description4 = .Category4Description
            tax4 = objSc.Format(Int(.Category4Tax), N_FORMATO_NUMERI)
            amount4 = objSc.Format(Int(CDbl(.Category4Amount)), N_FORMATO_NUMERI)

            code5 = .Category5Code
            description5 = .Category5Description
            tax5 = objSc.Format(Int(.Category5Tax), N_FORMATO_NUMERI)
            amount5 = objSc.Format(Int(CDbl(.Category5Amount)), N_FORMATO_NUMERI)

            returnedClientCode = .CustomerId
            exitCode = .ExitReason

        End With

        ' Every result is copied into locals inside the With block before the dialog is closed.
        Frms.Close()

        ' A cancelled dialog leaves the grid exactly as it was.
        If exitCode = CP_ANNULLA Then Exit Sub

        Flex_NV_Passive.Col = 3

        ' If the dialog comes back with another customer, the user is warned and no rows are
        ' changed.
        If returnedClientCode <> clientCode Then
            MsgBoxOverrides.MsgBox(MSG_ERR_ID_CLI_DIVERSO, MsgBoxStyle.Information, MSG_HEADER_ATTENZIONE)
            Exit Sub
        End If


        With Flex_NV_Passive
            ' The grid stays hidden while rows are added and removed, and is shown again only
            ' after sorting.
            .Visible = False
            ' The clicked row ndc is copied to a new last row, which serves as the template for
            ' the rows added below.
            .AddItem("", -1)
            For col = 0 To .Cols - 1
                .set_TextMatrix(.RowCount - 1, col, .TextMatrix(ndc, col))
            Next

            ' Every earlier row whose columns 1 to 11 match the template is removed, including the
            ' original row ndc. rowIdx advances only when nothing is removed, because RemoveItem
            ' shifts the later rows up. The loop stops before the last row, so the template itself
            ' survives.
            rowIdx = 0
            Do While rowIdx < .RowCount - 1
                found = 1
                For col = 1 To 11
                    If .TextMatrix(rowIdx, col) <> .TextMatrix(.RowCount - 1, col) Then
                        found = 0
                    End If
                Next
                If found = 1 Then
                    .RemoveItem(rowIdx)
                Else
                    rowIdx = rowIdx + 1
                End If
            Loop

            ' Removals above the template have moved it, so its index is read again here.
            indiceRigaInserita = .RowCount - 1

            i = 0

            ' Each slot whose code is not empty adds a clone of the template. Column 0 gets
            ' CTRN_SCADENZA, columns 17 to 20 get the code, description, tax and amount, and
            ' column 31 gets the slot number 0 to 4. i counts the rows added.
            For slot = 0 To 4
                rowCode = ""
                rowDescription = ""
                rowTax = ""
                rowAmount = ""

                If slot = 0 Then
                    If code1 <> "" Then
                        rowCode = code1
                        rowDescription = description1
                        rowTax = tax1
                        rowAmount = amount1
                    End If
                End If

                If slot = 1 Then
                    If code2 <> "" Then
                        rowCode = code2
                        rowDescription = description2
                        rowTax = tax2
                        rowAmount = amount2
                    End If
                End If

                If slot = 2 Then
                    If code3 <> "" Then
                        rowCode = code3
                        rowDescription = description3
                        rowTax = tax3
                        rowAmount = amount3
                    End If
                End If

                If slot = 3 Then
                    If code4 <> "" Then
                        rowCode = code4
                        rowDescription = description4
                        rowTax = tax4
                        rowAmount = amount4
                    End If
                End If

                If slot = 4 Then
                    If code5 <> "" Then
                        rowCode = code5
                        rowDescription = description5
                        rowTax = tax5
                        rowAmount = amount5
                    End If
                End If

                If rowCode <> "" Then
                    .AddItem("", -1)
                    For col = 0 To .Cols - 1
                        .set_TextMatrix(.RowCount - 1, col, .TextMatrix(indiceRigaInserita, col))
                    Next


                    .set_TextMatrix(.RowCount - 1, 0, CTRN_SCADENZA)
                    .set_TextMatrix(.RowCount - 1, 20, rowAmount)
                    .set_TextMatrix(.RowCount - 1, 17, rowCode)
                    .set_TextMatrix(.RowCount - 1, 18, rowDescription)
                    .set_TextMatrix(.RowCount - 1, 19, rowTax)
                    .set_TextMatrix(.RowCount - 1, 20, rowAmount)
                    .set_TextMatrix(.RowCount - 1, 31, slot)
                    i = i + 1
                End If

            Next
            ' The template is dropped after cloning. If all five codes were empty, the matching
            ' rows are gone and no new row replaces them.
            .RemoveItem(indiceRigaInserita)

            ' When more than one row was added, only the new rows are shaded in columns 0 to 12.
            ' For example, 3 rows added to a 10-row grid colours rows 7 to 9.
            If i > 1 Then
                .set_CellBack(.RowCount - i, 0, .RowCount - 1, 12, System.Drawing.Color.FromArgb((240), (220), (240)))

            End If

            ' The current cell and selection are reset to the top before the grid is sorted on
            ' columns 2 and then 1, ascending.
            .RowSel = 0
            .Row = 0

            .ColSel = 2
            .Col = 1

            .Sort_Manuale((New Integer() {2, 1}), ListSortDirection.Ascending, 0)
            .Visible = True

        End With

        ' The count message appears only when the split produced more than one row.
        If i > 1 Then
            MsgBoxOverrides.MsgBox(MSG_WRN_Inseriti & i & " " & MSG_WRN_Scadenze, MsgBoxStyle.Information, MSG_HEADER_ATTENZIONE)
        End If
    End Sub
    ''' <summary>
    ''' Ignores header clicks and the listed columns. Any other cell of Flex_NV_Passive is handed to
    ''' ProcessPassiveRow.
    ''' </summary>
    Private Sub OnPassiveCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Flex_NV_Passive.CellDoubleClick

        If e.RowIndex < 0 Then Exit Sub

        Select Case e.ColumnIndex
            Case 34, 17, 0, 18, 19, 20, 21
                Exit Sub
            Case Else
                ProcessPassiveRow()
                Exit Sub
        End Select

    End Sub

    Private Sub OnCellEditCancel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexPassive.CellBeginEdit
        ' Every column except column 0 is made read-only in FlexPassive by cancelling the edit.
        If e.ColumnIndex > 0 Then e.Cancel = True
    End Sub


    ''' <summary>
    ''' Uses the same column exclusions as the Flex_NV_Passive handler, but routes FlexVariazioni
    ''' rows to ApplySelectedRowValue.
    ''' </summary>
    Private Sub OnPassiveCellRefresh(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexVariazioni.CellDoubleClick

        If e.RowIndex < 0 Then Exit Sub

        Select Case e.ColumnIndex
            Case 34, 17, 0, 18, 19, 20, 21
                Exit Sub
            Case Else
                ApplySelectedRowValue()
                Exit Sub
        End Select

    End Sub
    ''' <summary>
    ''' Passes the trimmed column 1 value of the double-clicked FlexPassive row to
    ''' ApplyValueIfNotEmpty, unless the header or an excluded column was clicked.
    ''' </summary>
    Private Sub OnPassiveCellLookup(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexPassive.CellDoubleClick

        Dim IDD As String

        With FlexPassive
            If e.RowIndex < 0 Then Exit Sub

            Select Case e.ColumnIndex
                Case 11, 12, 0, 13, 14, 15, 18, 19, 20, 21, 22, 28
                    Exit Sub
                Case Else
                    IDD = Trim(.TextMatrix(e.RowIndex, 1))

                    ApplyValueIfNotEmpty(IDD)

            End Select
        End With

    End Sub
    ''' <summary>
    ''' After an edit, columns 19 and 20 are reformatted as numbers, and column 17 is cleared unless
    ''' it holds a date. Any conversion error clears the edited cell.
    ''' </summary>
    Private Sub OnPassiveCellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Flex_NV_Passive.CellEndEdit


        On Error GoTo ERRORI
        Dim x As String
        Dim K As Decimal
        Dim objF As New DateFormatter


        If e.ColumnIndex = 19 Or e.ColumnIndex = 20 Then
            ' Text such as "abc" makes CDbl raise an error, which jumps to ERRORI and blanks the
            ' cell.
            K = CDbl(Flex_NV_Passive.TextMatrix(e.RowIndex, e.ColumnIndex))

            Flex_NV_Passive.set_TextMatrix(e.RowIndex, e.ColumnIndex, objF.Format(K, N_FORMATO_NUMERI))

        End If


        If e.ColumnIndex = 17 Then
            x = Trim(Flex_NV_Passive.TextMatrix(e.RowIndex, e.ColumnIndex))
            If Not IsDate(x) Then
                Flex_NV_Passive.set_TextMatrix(e.RowIndex, e.ColumnIndex, "")
            Else
                Exit Sub
            End If
        End If

        Exit Sub

ERRORI:

        Flex_NV_Passive.set_TextMatrix(e.RowIndex, e.ColumnIndex, "")

    End Sub

    ''' <summary>
    ''' Creates the document element in the _lastKey namespace, with an optional attribute and the
    ''' xmlns prefix and xsd namespace declarations. XmlDocument allows only one root, so mDoc must
    ''' not have one yet. The new node is returned through NModDoc, ready to be used as a parent for
    ''' AppendChildElement. A blank NodoTop leaves both arguments unchanged.
    ''' </summary>
    Private Sub CreateRootElement(ByRef mDoc As XmlDocument, ByRef NModDoc As XmlNode, ByVal NodoTop As String, ByVal Atr1 As String, ByVal Val1 As String)
        If Trim(NodoTop) = "" Then
            Exit Sub
        End If

        NModDoc = mDoc.CreateElement("", NodoTop, _lastKey)

        If Trim(Atr1) <> "" Then
            Dim At1 = mDoc.CreateAttribute(Atr1)
            At1.Value = Val1
            NModDoc.Attributes.Append(At1)
        End If

        Dim cpon = mDoc.CreateAttribute("xmlns" & PrefissoNamespace)
        cpon.Value = NomeNameSpace
        NModDoc.Attributes.Append(cpon)

        Dim cponinc = mDoc.CreateAttribute("xmlns:xsd")
        cponinc.Value = CP_xmlns_xsd
        NModDoc.Attributes.Append(cponinc)

        mDoc.AppendChild(NModDoc)

    End Sub


    ''' <summary>
    ''' Creates an element with no namespace and an optional single attribute, then appends it under
    ''' Prnt. NModDoc returns the element so it can become the next parent.
    ''' </summary>
    Private Sub AppendChildElement(ByRef mDoc As XmlDocument, ByRef Prnt As XmlNode, ByRef NModDoc As XmlNode, ByVal NodoTop As String, ByVal Atr1 As String, ByVal Val1 As String)
        If Trim(NodoTop) = "" Then
            Exit Sub
        End If
        NModDoc = mDoc.CreateElement("", NodoTop, "")

        If Trim(Atr1) <> "" Then
            Dim At1 = mDoc.CreateAttribute(Atr1)
            At1.Value = Val1
            NModDoc.Attributes.Append(At1)
        End If

        Prnt.AppendChild(NModDoc)

    End Sub

    ''' <summary>
    ''' Returns the trimmed text of the first node matching s under cp. When nothing matches, the
    ''' call on Nothing throws, and that exception, like any other, gives "".
    ''' </summary>
    Public Function SelectNodeText(ByVal s As String, ByVal cp As XmlNode) As String
        SelectNodeText = ""
        Try
            SelectNodeText = Trim(cp.SelectSingleNode(s, _namespaceManager).InnerText)
        Catch ex As Exception
            SelectNodeText = ""
        End Try
    End Function
    ''' <summary>
    ''' Works like SelectNodeText, then passes a non-empty value through CDbl and
    ''' AmountFormatter.FormatDecimal with 2 decimals. Text that is not numeric ends in the Catch
    ''' and gives "".
    ''' </summary>
    Public Function SelectNodeDecimalText(ByVal s As String, ByVal cp As XmlNode) As String
        SelectNodeDecimalText = ""
        Try
            SelectNodeDecimalText = Trim(cp.SelectSingleNode(s, _namespaceManager).InnerText)
            If SelectNodeDecimalText <> "" Then SelectNodeDecimalText = AmountFormatter.FormatDecimal(CDbl(SelectNodeDecimalText), 2)
        Catch ex As Exception
            SelectNodeDecimalText = ""
        End Try
    End Function

    ''' <summary>
    ''' Walks every match of s from the document element and keeps the untrimmed text of the last
    ''' one. No match gives "". An error jumps to ANNULLA and returns whatever had been assigned by
    ''' then.
    ''' </summary>
    Public Function SelectLastNodeText(ByVal s As String, ByVal NDM As XmlDocument) As String
        SelectLastNodeText = ""
        Dim Xp As XmlElement
        Dim Np As XmlNodeList
        Dim np2 As XmlNode

        On Error GoTo ANNULLA
        Xp = NDM.DocumentElement
        Np = Xp.SelectNodes(s, _namespaceManager)

        For Each np2 In Np
            SelectLastNodeText = np2.InnerText
        Next

ANNULLA:
    End Function

    ''' <summary>
    ''' Works like SelectLastNodeText, but the XPath is _fiscalYear joined directly in front of s.
    ''' </summary>
    Public Function SelectPrefixedNodeText(ByVal s As String, ByVal NDM As XmlDocument) As String
        SelectPrefixedNodeText = ""
        Dim Xp As XmlElement
        Dim Np As XmlNodeList
        Dim np2 As XmlNode

        On Error GoTo ANNULLA
        Xp = NDM.DocumentElement
        Np = Xp.SelectNodes(_fiscalYear & s, _namespaceManager)

        For Each np2 In Np
            SelectPrefixedNodeText = np2.InnerText
        Next

ANNULLA:
    End Function

End Class
End Namespace
