' Exports the contributor's invoice data as one or more XML files and records each exported file
' in a database table. ExportInvoiceFiles drives the process: it checks the fiscal code, asks for
' a target file name, and then loops, calling GenerateXml to build the document and
' SaveInvoiceRecord to write it and log it. The loop renames the next file with an incremented
' progressive. The form field _xmlDoc is shared: GenerateXml creates it, SaveInvoiceRecord writes
' it out and releases it, so each save must follow a fresh generation. FillInvoiceGrid fills
' flexDati, whose row count decides when the export loop stops, and GetLastProgressive reads the
' last stored progressive from the same table to compute the next one.
Imports System.Xml
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports Data
Imports ApolloFormatting

Namespace App.Forms.FiscalRepresentative
Partial Friend Class ContributorForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds the default file name from the country code, fiscal code and progressive, lets the
    ''' user confirm it, then writes files until the rows in flexDati are used up. It ends by
    ''' offering to open the single file, or by reporting how many files were written.
    ''' </summary>
    Private Sub ExportInvoiceFiles()
        On Error GoTo e_

        ' Cleared at the start of every export.
        Me._errorRaised = False

        Dim shellObject As Object
        Dim extPos As Integer
        Dim progressive As String
        Dim firstFile As String
        Dim fiscalCode16, parentFolder, m_Folder, m_Filter, fiscalCode As String
        fiscalCode = Trim(txtCodFiscaleContrib.Text)
        progressive = Trim(txt_DatiTrasm_Progressivo.Text)
        ' The code is padded and cut to 16 characters before trimming, so a longer code is checked
        ' on its first 16 characters. An 18-character code becomes 16 here and passes the length
        ' check.
        fiscalCode16 = Trim(Mid(txtCodFiscaleContrib.Text & Space(16), 1, 16))

        ' Any length other than 11 or 16 asks the user whether to continue, and answering No
        ' leaves without exporting.
        If Not Len(fiscalCode16) = 11 And Not Len(fiscalCode16) = 16 Then
            If MsgBoxOverrides.MsgBox(StringTable.GetString2(393440),
                                      vbYesNo + vbCritical,
                                      StringTable.GetString2(1720)) = vbNo Then GoTo f_
        End If

        ' An empty country code falls back to a fixed table string, so the file name always starts
        ' with some prefix.
        m_Filter = Trim(Me.txt_CodicePaeseContrib.Text)
        If m_Filter = "" Then m_Filter = StringTable.GetString2(8586)
        m_Filter = m_Filter & Trim(Me.txtCodFiscaleContrib.Text) & StringTable.GetString2(393604) & progressive
        ' MkDir creates one level at a time, so when the target folder is missing its parent
        ' folder is created first.
        If Dir(AppState.ItemCode, FileAttribute.Directory) = "" Then
            parentFolder = AppState.BaseFolder
            If Dir(parentFolder, FileAttribute.Directory) = "" Then MkDir(parentFolder)
            m_Folder = AppState.ItemCode
            If Dir(m_Folder, FileAttribute.Directory) = "" Then MkDir(m_Folder)
        End If

        Dim saveDialog As New SaveFileDialog()
        With saveDialog
            .DefaultExt = StringTable.GetString2(246452)
            .Title = StringTable.GetString2(393616)
            .InitialDirectory = AppState.ItemCode
            .FileName = m_Filter
            .Filter = StringTable.GetString2(246522)
        End With

        ' Cancelling the dialog exits before any counter or file is touched.
        If saveDialog.ShowDialog() = DialogResult.OK Then
        Else
            Exit Sub
        End If


        Dim m_Nomefile As String
        m_Nomefile = Trim(saveDialog.FileName)
        firstFile = m_Nomefile
        ' Both counters restart for each export. This procedure only resets _columnCount, and the
        ' loop below compares it with the number of grid rows.
        _columnCount = 0
        _fileCount = 0

        ' Each pass builds a new XML document for the current name and saves it. Only a successful
        ' SaveInvoiceRecord increases the file count.
        Do
            GenerateXml(m_Nomefile)
            If SaveInvoiceRecord(m_Nomefile) Then

                _fileCount = _fileCount + 1

                ' The URL box is overwritten with the latest file name only when it already holds
                ' text, and an empty box stays empty.
                If Trim(txtURLFile.Text) = "" Then
                Else
                    txtURLFile.Text = Trim(m_Nomefile)
                End If
            End If

            ' The loop stops once _columnCount reaches the last row index of flexDati. With one
            ' row (RowCount 1) it stops after the first file.
            If _columnCount >= flexDati.RowCount - 1 Then Exit Do

            ' Finds where the extension starts in the upper-cased name, so the five characters
            ' just before it can be treated as the progressive.
            extPos = InStr(1, UCase(m_Nomefile), StringTable.GetString2(246452))
            ' The progressive is read back from the text box, incremented as a Short and formatted
            ' with a table format string. For example, "7" becomes 8 before formatting.
            Dim nextProgressive As Short = CShort(Val(txt_DatiTrasm_Progressivo.Text) + 1)
            progressive = nextProgressive.ToString(StringTable.GetString2(894))
            txt_DatiTrasm_Progressivo.Text = progressive
            ' The Mid statement overwrites in place the five characters ending just before the
            ' extension. If extPos is 20, positions 15 to 19 get the new progressive, and the
            ' extension is kept.
            Mid(m_Nomefile, extPos - 5, 5) = progressive
        Loop
        ' Runs once after the last file has been written, whatever the file count.
        ExportAndClose()

        ' A count of zero also takes the Else branch and is reported as a count.
        If _fileCount = 1 Then
            If MsgBoxOverrides.MsgBox(StringTable.GetString2(393728) & firstFile & StringTable.GetString2(393768),
                                      vbQuestion + vbYesNo + vbDefaultButton2,
                                      StringTable.GetString2(1720)) = vbYes Then
                ' A COM object is created late-bound from a table string, and a method named by
                ' another table string is called on it with the file path.
                shellObject = CreateObject(StringTable.GetString2(393820))
                CallByName(shellObject, StringTable.GetString2(393858), CallType.Method, firstFile)
            End If
        Else
            MsgBoxOverrides.MsgBox(StringTable.GetString2(393870) & Str(_fileCount) & StringTable.GetString2(393888),
                                   vbInformation,
                                   StringTable.GetString2(1720))
        End If

f_:
        Exit Sub

e_:
        ' Error 2 leaves quietly through f_. Any other error is shown, and Resume Next carries on
        ' with the statement after the one that failed.
        If Err.Number = 2 Then Resume f_
        MsgBoxOverrides.MsgBox(StringTable.GetString2(246622) & Err.Description,
                               vbExclamation,
                               StringTable.GetString2(1720))
        Resume Next

    End Sub

    ''' <summary>
    ''' Normalises the value to exactly five characters and asks ClassNumToAlpha for the key that
    ''' follows it in the NumericToAlpha sequence.
    ''' </summary>
    Private Function NextProgressiveCode(ByVal value As String) As String

        Dim code As String
        Dim m_NLen As Object

        code = Trim(value)
        ' A longer value keeps only its rightmost five characters.
        If Len(code) > 5 Then code = DateFormatter.Right(code, 5)
        ' A shorter value is left-padded with zeros, so "42" becomes "00042".
        If Len(code) < 5 Then
            m_NLen = 5 - Len(code)
            code = New String("0"c, CInt(m_NLen)) & code
        End If

        Dim m_Convert As New ClassNumToAlpha
        NextProgressiveCode = m_Convert.NextKeyCode(code, ClassNumToAlpha.SequenceType.NumericToAlpha)
    End Function


    ''' <summary>
    ''' Reads the progressive of the last record in the table at AppState.PaymentMethod, in the
    ''' order of a named tag, and returns the code that follows it.
    ''' </summary>
    Private Function GetLastProgressive() As String
        Dim lastValue As String

        Dim handle As Integer
        handle = BatchRunner.TryOpenUniqueFile(AppState.PaymentMethod, "", StringTable.GetString2(396))

        Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

        ' Moving to the bottom in tag order gives the highest progressive. An empty table leaves
        ' the cursor at Eof, and a default string from the table is used instead.
        Call Apollo.ApolloAPI.sx_GoBottom()
        If Apollo.ApolloAPI.sx_Eof() Then
            lastValue = StringTable.GetString2(894)
        Else
            lastValue = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(393914)))
        End If
        Call Apollo.ApolloAPI.sx_Close()

        ' The table is closed before the next code is computed, so nothing stays open after the
        ' call.
        GetLastProgressive = NextProgressiveCode(lastValue)
    End Function


    ''' <summary>
    ''' Writes the current XML document to fileName and then, when the table file exists, appends a
    ''' log row with the progressive, file name and today's date. Returns False only when the
    ''' progressive check fails.
    ''' </summary>
    Public Function SaveInvoiceRecord(ByVal fileName As String) As Boolean

        Dim m_progressivo As String

        Dim trimmedName As String

        SaveInvoiceRecord = False

        ' The file is written before any database check, so it exists on disk even when the
        ' function later returns False.
        _xmlDoc.Save(fileName)
        ' Releases the document. GenerateXml must run again before the next save.
        _xmlDoc = Nothing
        m_progressivo = Trim(Me.txt_DatiTrasm_Progressivo.Text)
        trimmedName = Trim(fileName)
        ' With no table file, logging is skipped and the function still returns True.
        If System.IO.File.Exists(AppState.PaymentMethod) Then


            Dim handle As Integer
            handle = BatchRunner.TryOpenUniqueFile(AppState.PaymentMethod, StringTable.GetString2(70), StringTable.GetString2(396))

            Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            ' When the seek on the current progressive returns -1, the table is closed, a message
            ' is shown and the function leaves with False, without appending.
            If Apollo.ApolloAPI.sx_Seek(m_progressivo) = -1 Then
                Call Apollo.ApolloAPI.sx_Close()
                MsgBoxOverrides.MsgBox(StringTable.GetString2(393934), vbCritical, StringTable.GetString2(2244))
                GoTo f_
            End If
            ' A blank record is appended first, and the three fields below are filled into it
            ' before the commit.
            Call Apollo.ApolloAPI.sx_AppendBlank()
            Dim m_Data As String
            Dim formatter As New DateFormatter
            m_Data = formatter.Format(Today, StringTable.GetString2(1090))
            ' Each value is converted to bytes before being written. The same length argument,
            ' 1024, is passed for all three fields.
            Call Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(393914), 1024S, ByteConverter.ToDefaultBytes(m_progressivo))
            Call Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(394102), 1024S, ByteConverter.ToDefaultBytes(trimmedName))
            Call Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(394120), 1024S, ByteConverter.ToDefaultBytes(m_Data))

            Call Apollo.ApolloAPI.sx_Commit()

            Call Apollo.ApolloAPI.sx_Close()

        End If
        ' Reached only when the seek check did not jump to f_.
        SaveInvoiceRecord = True

f_:

    End Function

    ''' <summary>
    ''' Rebuilds _xmlDoc from scratch with a declaration, a stylesheet instruction, the root element
    ''' and the transmission header. It then writes the body chosen by the annulment flag and the
    ''' two option buttons, and logs the file name in the summary grid.
    ''' </summary>
    Public Sub GenerateXml(ByVal fileName As String)

        Dim m_Child As XmlNode
        Dim categoryIndex, rowIndex As Integer

        _xmlDoc = New System.Xml.XmlDocument()
        m_Child = _xmlDoc.CreateXmlDeclaration(StringTable.GetString2(394132), StringTable.GetString2(394142), "")
        _xmlDoc.AppendChild(m_Child)

        ' The processing instruction is also kept in a form field, not only appended to the
        ' document.
        _stylesheetInstruction = _xmlDoc.CreateProcessingInstruction(StringTable.GetString2(1750), StringTable.GetString2(394156))
        _xmlDoc.AppendChild(_stylesheetInstruction)


        ' CreateRootElement receives _currentNode, so the writers called after it continue from
        ' the node it sets.
        Call CreateRootElement(_xmlDoc, _currentNode, StringTable.GetString2(394254), "", "")

        Call WriteTransmissionHeader()

        ' Block and item counters restart with each document, so numbering inside one file does
        ' not carry over from the last one.
        _blockCount = 0
        _itemCount = 0

        'azzera righe da stampare in xml
        For rowIndex = 1 To _dataRowCount
            _dataRows(rowIndex, 5) = ""
            _dataRows(rowIndex, 6) = ""
        Next

        ' Only the first 50 category slots are cleared, in their columns 2 and 3.
        For categoryIndex = 1 To 50
            Me._categories(categoryIndex, 2) = ""
            Me._categories(categoryIndex, 3) = ""
        Next


        ' In normal mode each checked option writes its own invoice section. Annulment mode writes
        ' only the annulment body.
        If _annulmentMode = False Then
            If OptionDTE.Checked Then

                Call WriteIssuedInvoices()
                Call FillSummaryGrid(StringTable.GetString2(394280) & fileName, "")
            End If
            If OptionDTR.Checked Then

                Call WriteReceivedInvoices()
                Call FillSummaryGrid(StringTable.GetString2(394336) & fileName, "")
            End If
        Else
            Call WriteAnnulment()  'doc annullamento
            Call FillSummaryGrid(StringTable.GetString2(394394) & fileName, "")
        End If

    End Sub

    ''' <summary>
    ''' Loads flexDati with one row per matching document from the source grids, or from flexANN in
    ''' annulment mode. The export loop later walks these rows.
    ''' </summary>
    Private Sub FillInvoiceGrid()
        Dim sortDate, codeField, annulDate, annulId, annulNumber, annulNote As String
        Dim shortCode, m_IdTipoDocumento As String
        Dim docDate, docNumber, amount, tax, lastField As String
        Dim rowIndex As Short
        Const m_r = 0
        Const m_s = 1
        Const m_t = 2
        Dim m_Piva As String

        ' The grid is cleared, set to eight columns with no fixed rows and hidden, so it only
        ' serves as a work list.
        With flexDati
            .Clear()
            .RowCount = 0
            .Cols = 8
            .FixedRows = 0
            .FixedCols = 0
            .Visible = False
            .ColWidth(6) = 1000
        End With

        If _annulmentMode = False Then
            If OptionDTE.Checked Then


                ' Issued-invoice rows come from FlexSource and then FlexVariazioni. Only rows
                ' whose first column equals a fixed marker string are taken.
                For rowIndex = 0 To FlexSource.RowCount - 1


                    m_IdTipoDocumento = FlexSource.TextMatrix(rowIndex, m_r)


                    If m_IdTipoDocumento = StringTable.GetString2(8578) Then


                        docDate = FlexSource.TextMatrix(rowIndex, m_t)


                        ' Turns a day/month/year date into year, month, day for sorting, so
                        ' "05/03/2021" becomes "20210305".
                        sortDate = Mid(docDate, 7, 4) & Mid(docDate, 4, 2) & Mid(docDate, 1, 2)

                        docNumber = FlexSource.TextMatrix(rowIndex, m_s)

                        m_Piva = FlexSource.TextMatrix(rowIndex, m_r + 4)

                        ' FlexSource and FlexPassive keep amount, tax and the last field in
                        ' columns 27, 23 and 19. FlexVariazioni and Flex_NV_Passive use 32, 27 and
                        ' 23.
                        amount = FlexSource.TextMatrix(rowIndex, m_r + 27)

                        tax = FlexSource.TextMatrix(rowIndex, m_r + 23)

                        codeField = FlexSource.TextMatrix(rowIndex, m_r + 5)

                        lastField = FlexSource.TextMatrix(rowIndex, m_r + 19)

                        ' Takes up to ten characters of the code starting at its fourth character,
                        ' trimmed.
                        shortCode = Trim(Mid(codeField, 4, 10))

                        ' The first column joins the VAT field and the sortable date with no
                        ' separator, which gives the sort key. The other seven columns follow,
                        ' split by a separator string.
                        flexDati.AddItem(m_Piva & sortDate & StringTable.GetString2(11550) &
                                         m_Piva & StringTable.GetString2(11550) &
                                         docDate & StringTable.GetString2(11550) &
                                         docNumber & StringTable.GetString2(11550) &
                                         amount & StringTable.GetString2(11550) &
                                         tax & StringTable.GetString2(11550) &
                                         shortCode & StringTable.GetString2(11550) &
                                         lastField, -1)

                    End If


                Next


                For rowIndex = 0 To FlexVariazioni.RowCount - 1


                    m_IdTipoDocumento = FlexVariazioni.TextMatrix(rowIndex, m_r)


                    If m_IdTipoDocumento = StringTable.GetString2(8578) Then


                        docDate = FlexVariazioni.TextMatrix(rowIndex, m_t)


                        sortDate = Mid(docDate, 7, 4) & Mid(docDate, 4, 2) & Mid(docDate, 1, 2)

                        docNumber = FlexVariazioni.TextMatrix(rowIndex, m_s)

                        m_Piva = FlexVariazioni.TextMatrix(rowIndex, m_r + 4)

                        amount = FlexVariazioni.TextMatrix(rowIndex, m_r + 32)

                        tax = FlexVariazioni.TextMatrix(rowIndex, m_r + 27)

                        codeField = FlexVariazioni.TextMatrix(rowIndex, m_r + 5)

                        lastField = FlexVariazioni.TextMatrix(rowIndex, m_r + 23)

                        shortCode = Trim(Mid(codeField, 4, 10))

                        flexDati.AddItem(m_Piva & sortDate & StringTable.GetString2(11550) &
                                         m_Piva & StringTable.GetString2(11550) &
                                         docDate & StringTable.GetString2(11550) &
                                         docNumber & StringTable.GetString2(11550) &
                                         amount & StringTable.GetString2(11550) &
                                         tax & StringTable.GetString2(11550) &
                                         shortCode & StringTable.GetString2(11550) &
                                         lastField, -1)

                    End If


                Next

            End If


            ' Received-invoice rows are gathered the same way from FlexPassive and
            ' Flex_NV_Passive.
            If OptionDTR.Checked Then


                For rowIndex = 0 To FlexPassive.RowCount - 1


                    m_IdTipoDocumento = FlexPassive.TextMatrix(rowIndex, m_r)


                    If m_IdTipoDocumento = StringTable.GetString2(8578) Then


                        docDate = FlexPassive.TextMatrix(rowIndex, m_t)


                        sortDate = Mid(docDate, 7, 4) & Mid(docDate, 4, 2) & Mid(docDate, 1, 2)

                        docNumber = FlexPassive.TextMatrix(rowIndex, m_s)

                        m_Piva = FlexPassive.TextMatrix(rowIndex, m_r + 4)

                        amount = FlexPassive.TextMatrix(rowIndex, m_r + 27)

                        tax = FlexPassive.TextMatrix(rowIndex, m_r + 23)

                        codeField = FlexPassive.TextMatrix(rowIndex, m_r + 5)

                        lastField = FlexPassive.TextMatrix(rowIndex, m_r + 19)

                        shortCode = Trim(Mid(codeField, 4, 10))

                        flexDati.AddItem(m_Piva & sortDate & StringTable.GetString2(11550) &
                                         m_Piva & StringTable.GetString2(11550) &
                                         docDate & StringTable.GetString2(11550) &
                                         docNumber & StringTable.GetString2(11550) &
                                         amount & StringTable.GetString2(11550) &
                                         tax & StringTable.GetString2(11550) &
                                         shortCode & StringTable.GetString2(11550) &
                                         lastField, -1)

                    End If


                Next


                For rowIndex = 0 To Flex_NV_Passive.RowCount - 1


                    m_IdTipoDocumento = Flex_NV_Passive.TextMatrix(rowIndex, m_r)


                    If m_IdTipoDocumento = StringTable.GetString2(8578) Then


                        docDate = Flex_NV_Passive.TextMatrix(rowIndex, m_t)


                        sortDate = Mid(docDate, 7, 4) & Mid(docDate, 4, 2) & Mid(docDate, 1, 2)

                        docNumber = Flex_NV_Passive.TextMatrix(rowIndex, m_s)

                        m_Piva = Flex_NV_Passive.TextMatrix(rowIndex, m_r + 4)

                        amount = Flex_NV_Passive.TextMatrix(rowIndex, m_r + 32)

                        tax = Flex_NV_Passive.TextMatrix(rowIndex, m_r + 27)

                        codeField = Flex_NV_Passive.TextMatrix(rowIndex, m_r + 5)

                        lastField = Flex_NV_Passive.TextMatrix(rowIndex, m_r + 23)

                        shortCode = Trim(Mid(codeField, 4, 10))

                        flexDati.AddItem(m_Piva & sortDate & StringTable.GetString2(11550) &
                                         m_Piva & StringTable.GetString2(11550) &
                                         docDate & StringTable.GetString2(11550) &
                                         docNumber & StringTable.GetString2(11550) &
                                         amount & StringTable.GetString2(11550) &
                                         tax & StringTable.GetString2(11550) &
                                         shortCode & StringTable.GetString2(11550) &
                                         lastField, -1)

                    End If


                Next

            End If

            ' The sort runs whenever there is at least one row. Rows are ordered by the key in
            ' column 0, that is by VAT field and then by date.
            If flexDati.RowCount - 1 >= 0 Then
                'forza ordinamento
                flexDati.Col = 0
                flexDati.ColSel = 0
                flexDati.Row = 0
                flexDati.RowSel = flexDati.RowCount - 1
                Call flexDati.Sort_Manuale(New Integer() {0}, System.ComponentModel.ListSortDirection.Ascending, 0)
            End If
        End If


        ' Annulment rows copy only four columns and get no sort key, and they are left unsorted in
        ' the order they come from flexANN.
        If _annulmentMode = True Then
            For rowIndex = 0 To Me.flexANN.RowCount - 1


                m_IdTipoDocumento = flexANN.TextMatrix(rowIndex, 0)


                If m_IdTipoDocumento = StringTable.GetString2(8578) Then
                    annulId = flexANN.TextMatrix(rowIndex, 1)
                    annulDate = flexANN.TextMatrix(rowIndex, 2)
                    annulNumber = flexANN.TextMatrix(rowIndex, 3)
                    annulNote = flexANN.TextMatrix(rowIndex, 4)
                    flexDati.AddItem(annulId & StringTable.GetString2(11550) &
                                     annulDate & StringTable.GetString2(11550) &
                                     annulNumber & StringTable.GetString2(11550) &
                                     annulNote, -1)
                End If
            Next
        End If

    End Sub

End Class
End Namespace
