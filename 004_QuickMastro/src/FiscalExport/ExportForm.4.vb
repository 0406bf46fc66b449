' Loads the export form's lookup lists and register grid, and provides helpers that build and save
' the export XML. InitializeLookups opens a table through BatchRunner, walks its rows with the sx_
' cursor calls and closes it before the next open. It fills the combo boxes and the
' _codes2/_descriptions arrays, and builds the list that column 21 of the grid offers.
' SaveXmlDocumentAs writes _exportXml to a temp file, lets ReplaceFileHeader copy it to the target
' with a new declaration, then hands that file to TryArchiveFile to produce a .p7m sibling. The
' three element helpers create nodes on a given XmlDocument and attach them to a parent node or to
' the document itself.
Imports System.Xml
Imports Apollo.ApolloAPI
Imports Data

Namespace FiscalExport
Partial Friend Class ExportForm
    Inherits Form


    ''' <summary>
    ''' Must run before the grid is used: the "Normale" entry plus one entry per non-blank table row
    ''' go into cmbAliqIVA, and the same rows build the "¤"-separated list that column 21 offers.
    ''' </summary>
    Private Sub InitializeLookups()
        Dim sDescrizione As String
        Dim n As String
        Dim CodIVA As String

        With cmbAliqIVA
            .Items.Clear()
            .Items.Add("Normale")
            BatchRunner.OpenReportDateColumnTable("", True)
            sx_GoTop()
            ' IdxIVA is raised before each store, so the arrays are filled from index 1. Combo
            ' item k therefore pairs with array index k, because item 0 is "Normale". The arrays
            ' need at least as many slots as there are non-blank rows.
            Dim IdxIVA As Integer = 0
            Do While sx_Eof() = False
                sDescrizione = sx_GetString("Descrizione")
                ' Rows with a blank description are skipped and do not advance IdxIVA.
                If Trim(sDescrizione) <> "" Then
                    CodIVA = sx_GetString("Percentuale").Trim()

                    IdxIVA += 1
                    _codes2(IdxIVA) = Trim(sDescrizione)
                    _descriptions(IdxIVA) = Trim(CodIVA)

                    Dim sSplit As String

                    sSplit = ""
                    ' n starts as Nothing, which VB compares equal to "", so the first entry gets
                    ' no separator. For example, rows "A"/"22" and "B"/"10" give n = "A - 22¤B -
                    ' 10". The description is used untrimmed here, while the percentage is
                    ' trimmed.
                    If n = "" Then
                        sSplit = sDescrizione & " - " & CodIVA
                        n = sSplit
                    Else
                        sSplit = sDescrizione & " - " & CodIVA
                        n = n & "¤" & sSplit
                    End If
                    If sSplit <> "" Then
                        .Items.Add(sSplit)
                    End If
                End If
                sx_Skip(1)
            Loop
            sx_Close()
        End With

        ' Sets up 24 columns, indices 0 to 23. Every index used below for headers, types,
        ' alignment, widths and lists must stay inside that range.
        With flexRegistro
            Dim nFontSize As Integer = 7
            .SetGridStyle = 6
            .ColumnHeadersDefaultCellStyle.Font = New Font("Segoe UI", nFontSize)
            .RowHeadersDefaultCellStyle.Font = New Font("Segoe UI", nFontSize)
            .DefaultCellStyle.Font = New Font("Segoe UI", nFontSize)
            .DefaultCellStyle.BackColor = Color.FromArgb(255, 255, 255)
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(248, 248, 248)
            .ColumnCount = 24
            .FixedRows = 1
            .Font = New Font("Segoe UI", nFontSize, FontStyle.Regular)
            .Clear()
            .ClearMergeCells(-1)
            .RowCount = 0
            .FixedRows = 1
            .FixedCols = 0
            .Cols = 24

            ' These columns get drop-down lists. Columns 8, 10, 11 and 18 to 20 take their lists
            ' from the string table, and column 21 takes the list built in the loop above.
            .ColDataType(8) = GetType(ComboBox)
            .ColDataType(10) = GetType(ComboBox)
            .ColDataType(11) = GetType(ComboBox)

            .ColDataType(18) = GetType(ComboBox)
            .ColDataType(19) = GetType(ComboBox)
            .ColDataType(20) = GetType(ComboBox)
            .ColDataType(21) = GetType(ComboBox)

            .HeaderTextValue(0, "Sel")
            .HeaderTextValue(1, "Codice SDI")
            .HeaderTextValue(2, "Data")
            .HeaderTextValue(3, "Rif.")
            .HeaderTextValue(4, "% area")
            .HeaderTextValue(5, "Viol. di legge")
            .HeaderTextValue(6, "Data operazione")
            .HeaderTextValue(7, "Cliente")
            .HeaderTextValue(8, "Persona fisica")
            .HeaderTextValue(9, "Duplicato")
            .HeaderTextValue(10, "Documento")
            .HeaderTextValue(11, "Tipo")
            .HeaderTextValue(12, "Mod. pagamento")
            .HeaderTextValue(13, "Termini di pagamento")
            .HeaderTextValue(14, "Non imp.")
            .HeaderTextValue(15, "Ing. merci")
            .HeaderTextValue(16, "Bollo")
            .HeaderTextValue(17, "Trasp.")
            .HeaderTextValue(18, "Imp. arr. 1")
            .HeaderTextValue(19, "Imp. arr. 2")
            .HeaderTextValue(20, "Imp. arr. 3")
            .HeaderTextValue(21, "Importo")
            .HeaderTextValue(22, "Val. estera")
            .HeaderTextValue(23, Resources2.StringTable.GetString2(247862))

            .ColAlignment(15) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(16) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(14) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(9) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(12) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(13) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(18) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(19) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(20) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(21) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(22) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(23) = DataGridViewContentAlignment.MiddleLeft

            Dim sListaCol8 As String
            Dim sListaCol10 As String
            Dim sListaCol11 As String
            Dim sListaCol18 As String
            Dim sListaCol19 As String
            Dim sListaCol20 As String

            sListaCol19 = Resources2.StringTable.GetString2(247884)
            sListaCol20 = Resources2.StringTable.GetString2(247898)
            sListaCol18 = Resources2.StringTable.GetString2(247912)
            sListaCol8 = Resources2.StringTable.GetString2(247930)
            sListaCol10 = Resources2.StringTable.GetString2(248064)
            sListaCol10 &= Resources2.StringTable.GetString2(248356)
            sListaCol10 &= Resources2.StringTable.GetString2(248512)
            sListaCol10 &= Resources2.StringTable.GetString2(248618)
            sListaCol11 = Resources2.StringTable.GetString2(248820)

            .ColComboList(8) = sListaCol8
            .ColComboList(10) = sListaCol10
            .ColComboList(11) = sListaCol11
            .ColComboList(18) = sListaCol18
            .ColComboList(19) = sListaCol19
            .ColComboList(20) = sListaCol20
            ' n comes from the cmbAliqIVA loop at the top of this method, so that block has to run
            ' before this assignment.
            .ColComboList(21) = n

            ' Columns 0 ("Sel") and 4 are Boolean columns.
            .ColDataType(0) = GetType(Boolean)
            .ColDataType(4) = GetType(Boolean)

            .ColWidth(0) = 45
            .ColWidth(1) = 80
            .ColWidth(2) = 65
            .ColWidth(3) = 240
            .ColWidth(4) = 50
            .ColWidth(5) = 90
            .ColWidth(6) = 65
            .ColWidth(7) = 40
            .ColWidth(8) = 100
            .ColWidth(9) = 100
            .ColWidth(10) = 130
            .ColWidth(11) = 100
            .ColWidth(12) = 90
            .ColWidth(13) = 45
            .ColWidth(14) = 45
            .ColWidth(15) = 80
            .ColWidth(16) = 65
            .ColWidth(17) = 45
            .ColWidth(18) = 60
            .ColWidth(19) = 60
            .ColWidth(20) = 60
            .ColWidth(21) = 70
            .ColWidth(22) = 60
            .ColWidth(23) = 130

            ' Columns 2, 6 and 16 hold dates.
            .ColDataType(2) = GetType(Date)
            .ColDataType(6) = GetType(Date)
            .ColDataType(16) = GetType(Date)

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True '(testo nella cella va a capo)
            .ColumnHeadersHeight = 32 '(gestire da codice)
            .RowTemplate.Height = 28
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            ' Turns off sorting on each column, so clicking a header never reorders the rows.
            For Each col As DataGridViewColumn In .Columns
                col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With


        'carico comboBox
        '-----------------
        With cmbPgtoTracciato
            ' Index 0, "Nessuno", is selected by default. The operation and expense combos below
            ' get no default selection here.
            .Items.Clear()
            .Items.Add("Nessuno")
            .Items.Add("Bonifico")
            .SelectedIndex = 0
        End With

        With cmbOperazione
            .Items.Clear()
            .Items.Add("Registro come da schema")
            .Items.Add("Registro fattura nuovo cliente - etichetta adesivo")
            .Items.Add("Registro spostamento etichetta adesivo")
            .Items.Add("Preleva da magazzino per fatturazione")
            .Items.Add("Crea fattura singola by visita negozio")
        End With

        With cmbTipoSpesa
            .Items.Clear()
            .Items.Add("Normale")
            .Items.Add("Trasporto")
            .Items.Add("Imballo")
            .Items.Add("Etichettatura")
            .Items.Add("Incasso (0,50 cent/pezzo)")
            .Items.Add("Prelievo e consegna")
            .Items.Add("Diritti (0,25 cent/pezzo)")
            .Items.Add("Imposta (0,60 cent/pezzo)")
            .Items.Add("Tassa rifiuti solidi urbani (Tares)")
            .Items.Add("Consegna")
            .Items.Add("Montaggio")
            .Items.Add("Costi")
            .Items.Add("Spese di viaggio")
        End With

        ' The " - " entry comes first, so index 0 means no payment mode. Each matching table entry
        ' follows in table order.
        cmbModPagNoTraccia.Items.Clear()
        cmbModPagNoTraccia.Items.Add(" - ")
        Dim sModPagamento As String
        Dim iConta As Integer
        BatchRunner.OpenReportExtraColumnAMTable("", True)
        ' Seek places the cursor on the first "MODPAGSP" row. The loop then reads rows while the
        ' key column still equals "MODPAGSP", so it collects one contiguous run of matching rows.
        ' If Seek fails, only the " - " entry is present.
        If sx_Seek("MODPAGSP") Then
            iConta = 0
            Do While sx_Eof() = False And sx_GetString(Resources2.StringTable.GetString2(31266)).Trim() = "MODPAGSP"
                sModPagamento = Trim(sx_GetString(Resources2.StringTable.GetString2(79066)))
                cmbModPagNoTraccia.Items.Add(sModPagamento)
                iConta += 1
                sx_Skip(1)
            Loop
        End If

        ' Runs whether or not Seek found a match, so the table is closed on both paths.
        sx_Close()

    End Sub


    ''' <summary>
    ''' Uses the VB runtime file-number API. FreeFile returns an unused number, the file is opened
    ''' for binary write, the object is written, and the file is closed.
    ''' </summary>
    Private Sub WriteObjectToFile(ByVal var As Object, ByVal FileName As String)
        Dim FileNum As Short
        FileNum = FreeFile()
        FileOpen(FileNum, FileName, OpenMode.Binary, OpenAccess.Write)
        FilePutObject(FileNum, var)
        FileClose(FileNum)
    End Sub


    ''' <summary>
    ''' Copies sourceFile to targetFile, keeping only the text from the first exact
    ''' "&lt;FatturaElettronicaBody&gt;" and placing a fresh UTF-8 declaration line in front of it.
    ''' Everything before that tag is dropped, including any original declaration and opening
    ''' elements. Returns False and writes nothing if the tag is absent.
    ''' </summary>
    Public Function ReplaceFileHeader(ByVal sourceFile As String, ByVal targetFile As String) As Boolean
        Dim TheXML As String = System.IO.File.ReadAllText(sourceFile)
        Dim StartPos As Integer = InStr(TheXML, "<FatturaElettronicaBody>")

        If StartPos > 0 Then
            Dim Riemp As String
            ' InStr is 1-based and Substring is 0-based. For example, a tag at 0-based index 120
            ' gives StartPos 121, and Substring(120) keeps the text from the tag onward.
            Riemp = TheXML.Substring(StartPos - 1)

            ReplaceFileHeader = True
            TheXML = "<?xml version =""1.0"" encoding=""UTF-8""?>" & vbCrLf
            TheXML &= Riemp
            ' WriteAllText without an encoding argument writes UTF-8 without a BOM, which matches
            ' the declaration above.
            System.IO.File.WriteAllText(targetFile, TheXML)
        Else
            ReplaceFileHeader = False
        End If

    End Function


    ''' <summary>
    ''' quale is the target XML path. Returns True only if the header rewrite succeeds and
    ''' TryArchiveFile reports success. On success, _currentPath holds the .p7m path.
    ''' </summary>
    Public Function SaveXmlDocumentAs(ByVal quale As String, ByVal sParametro As String) As Boolean
        Dim sTempFile As String, sTarget As String

        SaveXmlDocumentAs = False

        ' GetTempFileName creates an empty uniquely named file. The Finally block deletes it even
        ' when Save or ReplaceFileHeader throws, and the exception still propagates.
        sTempFile = System.IO.Path.GetTempFileName()

        Dim bHeaderOk As Boolean
        Try
            _exportXml.Save(sTempFile)
            bHeaderOk = ReplaceFileHeader(sTempFile, quale)
        Finally
            System.IO.File.Delete(sTempFile)
        End Try
        If bHeaderOk = True Then
            ' _exportXml is cleared once the XML has been written, even if the archive step that
            ' follows fails. When the header rewrite fails, it is kept.
            _exportXml = Nothing
            ' Replaces the last three characters of the path with "p7m". For example,
            ' "C:\out\IT01.xml" becomes "C:\out\IT01.p7m". This assumes a three-letter extension.
            sTarget = Mid(quale, 1, Len(quale) - 3) & "p7m"

            If TryArchiveFile(quale, sTarget, sParametro) = True Then
                _currentPath = sTarget
                SaveXmlDocumentAs = True
            Else
                SaveXmlDocumentAs = False
            End If
        End If

    End Function


    ''' <summary>
    ''' Adds one child element named psName under pnode, with optional text and at most one
    ''' attribute. A Nothing document raises an error, and pnode is not checked. An empty or Nothing
    ''' psValue leaves the element without text.
    ''' </summary>
    Private Sub AppendXmlElement(ByRef pdocument As XmlDocument, ByRef pnode As XmlNode, ByVal psName As String, ByVal psValue As String, ByVal AttName As String, ByVal AttValue As String)
        If pdocument Is Nothing Then
            Throw New InvalidOperationException("ISWrecord pdocument Is empty.")
        End If

        ' create the target element. Use the XmlDocument.CreateElement method since it handles any required
        ' name mangling to ensure that the element has a valid XML name.
        Dim newNode As XmlNode
        newNode = pdocument.CreateElement(psName)
        'if a value is provided then set the element's value(inner text)
        If Not String.IsNullOrEmpty(psValue) Then
            newNode.InnerText = psValue
        End If

        If Not String.IsNullOrEmpty(AttName) Then
            'Create the attribute.
            Dim newAttribute As XmlAttribute
            newAttribute = pdocument.CreateAttribute(AttName)
            newAttribute.Value = AttValue

            'Add the attribute to the target node.
            newNode.Attributes.Append(newAttribute)
        End If

        'Add the target node to the parent node.
        pnode.AppendChild(newNode)

    End Sub


    ''' <summary>
    ''' Creates the document element named sName with the attributes type="member" and
    ''' cType="CHARACTER", and returns it through rNode. A blank name leaves rNode untouched.
    ''' Because an XmlDocument accepts only one document element, calling this twice on the same
    ''' document makes AppendChild throw.
    ''' </summary>
    Private Sub CreateRootElement(ByRef wrkDoc As XmlDocument, ByRef rNode As XmlElement, ByVal sName As String, ByVal sValue As String, ByVal CType_ As String)
        If Trim(sName) <> "" Then
            rNode = wrkDoc.CreateElement(sName)

            Dim newAttribute As XmlAttribute
            newAttribute = wrkDoc.CreateAttribute("type")
            newAttribute.Value = "member"
            rNode.Attributes.Append(newAttribute)

            Dim ctypeAttrib As XmlAttribute
            ctypeAttrib = wrkDoc.CreateAttribute("cType")
            ctypeAttrib.Value = "CHARACTER"
            rNode.Attributes.Append(ctypeAttrib)

            wrkDoc.AppendChild(rNode)
        End If

    End Sub


    ''' <summary>
    ''' Creates cName with an empty prefix and namespace, appends it to p2node, and returns it
    ''' through cnode so the caller can nest further children under it. A blank cName changes
    ''' nothing, and the attribute is added only when attribName is not blank.
    ''' </summary>
    Private Sub AppendChildElement(ByRef wrkDoc As XmlDocument, ByRef p2node As XmlNode, ByRef cnode As XmlNode, ByVal cName As String, ByVal attribName As String, ByVal attribValue As String)
        If Trim(cName) <> "" Then
            cnode = wrkDoc.CreateElement("", cName, "")

            If Trim(attribName) <> "" Then
                Dim newAttribute As XmlAttribute

                newAttribute = wrkDoc.CreateAttribute(attribName)
                newAttribute.Value = attribValue

                'Add the attribute to the target node.
                cnode.Attributes.Append(newAttribute)
            End If

            'Add the target node to the parent node.
            p2node.AppendChild(cnode)
        End If

    End Sub

End Class
End Namespace
