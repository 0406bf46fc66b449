' Names the import routines of this form use and whose declarations were lost: the field names of the
' member (ETS anagrafica), card and note tables - the same string-table keys ImportListRows writes -,
' the write mode of the table openers, the code format, and the per-row subscription-type matcher.
Namespace QuickMastro
Partial Public Class frm_ETS_ImportazioneAna
    Private ReadOnly cETSANA As String = Resources2.StringTable.GetString2(70)
    Private ReadOnly m_Exe As String = Resources2.StringTable.GetString2(1720)
    Private ReadOnly StrNumFmt As String = Resources2.StringTable.GetString2(356452)
    Private ReadOnly cCRETA As String = Resources2.StringTable.GetString2(360)
    ' Member table
    Private ReadOnly f_ETSANA_CODANA As String = Resources2.StringTable.GetString2(772640)
    Private ReadOnly f_ETSANA_COGNOME_RAGS As String = Resources2.StringTable.GetString2(460622)
    Private ReadOnly f_ETSANA_NOME As String = Resources2.StringTable.GetString2(460640)
    Private ReadOnly f_ETSANA_CODFIS As String = Resources2.StringTable.GetString2(772846)
    Private ReadOnly f_ETSANA_DOB As String = Resources2.StringTable.GetString2(800692)
    Private ReadOnly f_ETSANA_COB As String = Resources2.StringTable.GetString2(800702)
    Private ReadOnly f_ETSANA_SOB As String = Resources2.StringTable.GetString2(801762)
    Private ReadOnly f_ETSANA_POB As String = Resources2.StringTable.GetString2(801772)
    Private ReadOnly f_ETSANA_SESSO As String = Resources2.StringTable.GetString2(299552)
    Private ReadOnly f_ETSANA_CODE_TESS_INT As String = Resources2.StringTable.GetString2(807644)
    Private ReadOnly f_ETSANA_CODE_TESS_NAZ As String = Resources2.StringTable.GetString2(807658)
    Private ReadOnly f_ETSANA_CAMPO1 As String = Resources2.StringTable.GetString2(826808)
    Private Const f_ETSANA_CAMPO2 As String = "ANMEMO15"
    Private ReadOnly f_ETSANA_FIGLI As String = Resources2.StringTable.GetString2(826824)
    ' Card table
    Private ReadOnly f_ETSCOD_CODCE As String = Resources2.StringTable.GetString2(800712)
    Private ReadOnly f_ETSCOD_CELL As String = Resources2.StringTable.GetString2(132142)
    Private ReadOnly f_ETSCOD_EMAIL As String = Resources2.StringTable.GetString2(132118)
    Private ReadOnly f_ETSCOD_INDIR As String = Resources2.StringTable.GetString2(193824)
    Private ReadOnly f_ETSCOD_PROV As String = Resources2.StringTable.GetString2(193860)
    Private ReadOnly f_ETSCOD_CAP As String = Resources2.StringTable.GetString2(4880)
    Private ReadOnly f_ETSCOD_CITTA As String = Resources2.StringTable.GetString2(193846)
    Private ReadOnly f_ETSCOD_STATO As String = Resources2.StringTable.GetString2(268192)
    Private ReadOnly f_ETSCOD_DTINIZIO As String = Resources2.StringTable.GetString2(772734)
    Private ReadOnly f_ETSCOD_DTSCADENZA As String = Resources2.StringTable.GetString2(29746)
    Private Const f_ETSCOD_VALQUOTA As String = "TESS_CODQUOTA"
    Private Const f_ETSCOD_NUM_TESSERA As String = "TESSERA"
    Private Const f_ETSCOD_CODICE_ABB As String = "TESS_CODABB"
    Private Const f_ETSCOD_DTSCADENZAQUOTA As String = "TESS_DTQUOTA"
    ' Note table
    Private ReadOnly f_ETSCOD_NOTEKEY As String = Resources2.StringTable.GetString2(801900)
    Private ReadOnly f_ETSCOD_NOTE As String = Resources2.StringTable.GetString2(801918)
    Private ReadOnly f_ETSCOD_MEMO As String = Resources2.StringTable.GetString2(240000)

    Public Sub New()
        InitializeComponent()
        _settingsFilePath = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ETS_ImportazioneAna.json")
        _comboSelections = New Dictionary(Of String, Integer)
        ' One import per archive: members, cardholders, other donors, instructors.
        AddHandler btnImportaSoci.MouseClick, AddressOf ImportListRows
        AddHandler btnImportaTes.MouseClick, AddressOf ImportAnagraficaMouseClick
        AddHandler btnImportaAltri.MouseClick, AddressOf ImportRecordsMouseDown
        AddHandler cmdImportaIstruttori.MouseClick, AddressOf ImportButtonMouseClick
        AddHandler btnFiltra.MouseClick, AddressOf LoadFileClick
        AddHandler btnAnnulla.MouseClick, AddressOf HideOnMouseClick
        AddHandler KeyPress, AddressOf TabIdx_KeyPress
        KeyPreview = True
        ' Instructor kinds for the instructors' import, cardholder subscription types for the rows' type cell.
        If Data.BatchRunner.RunQuaternaryTagSync("", False) Then
            Apollo.ApolloAPI.sx_GoTop()
            Do While Apollo.ApolloAPI.sx_Eof() = 0
                Dim kind As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(240000))
                Dim item As New Mod_VARIE_ETS.clsAbbonamenti With {.strCodice = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31266)).Trim, .strDesk = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31282)).Trim}
                If kind.Contains(Resources2.StringTable.GetString2(820404)) Then cmbTipologiaIstruttore.Items.Add(item.strCodice & " " & item.strDesk)
                If kind.Contains(Resources2.StringTable.GetString2(820424)) Then lstABBONAMENTI.Add(item)
                Apollo.ApolloAPI.sx_Skip(1)
            Loop
            Apollo.ApolloAPI.sx_Close()
        End If
    End Sub

    ''' <summary>Reads the chosen text/CSV/worksheet file into the grid (with the separator typed, ";" when
    ''' none), then offers its columns in every mapping combo (item 0 = no column, item n = column n-1) and
    ''' restores the mapping saved last time.</summary>
    Private Sub LoadFileClick(sender As Object, e As MouseEventArgs)
        Using fd As New OpenFileDialog With {.Filter = "CSV / Excel|*.csv;*.txt;*.xls;*.xlsx|Tutti i file|*.*"}
            If fd.ShowDialog() <> DialogResult.OK Then Exit Sub
            Dim sep As Char = If(txtSeparatore.Text.Trim <> "", txtSeparatore.Text.Trim()(0), ";"c)
            If Not CsvSupport.ExcelExport.LoadFileIntoGrid(fd.FileName, gridLista, False, sep) Then Exit Sub
        End Using
        Dim heads As New List(Of String) From {""}
        For c As Integer = 0 To gridLista.ColumnCount - 1
            heads.Add((c + 1).ToString & " - " & If(gridLista.RowCount > 0, gridLista.TextMatrix(0, c).Trim, ""))
        Next
        For Each cb In GroupBoxCB.Controls.OfType(Of ComboBox)().Where(Function(x) x IsNot cmbTipologiaIstruttore)
            cb.Items.Clear()
            cb.Items.AddRange(heads.ToArray())
            cb.SelectedIndex = 0
        Next
        LoadComboSelections()
    End Sub

    ''' <summary>Subscription types a row's type cell is matched against (code first, then description).</summary>
    Private lstABBONAMENTI As New List(Of Mod_VARIE_ETS.clsAbbonamenti)

    ''' <summary>Default of the children flag before a row's cell sets it.</summary>
    Private Function InitXMLelem_FIGLI() As String
        Return "0"
    End Function

    ''' <summary>Per-row state of the import: the row's subscription-type text and its matchers.</summary>
    Private Class ImportRowState
        Public FilterCode As String = ""
        Public Sub New(previous As ImportRowState)
        End Sub
        Public Function MatchesCode(p As Mod_VARIE_ETS.clsAbbonamenti) As Boolean
            Return FilterCode <> "" AndAlso p.strCodice.Trim.ToUpper = FilterCode
        End Function
        Public Function MatchesDescription(p As Mod_VARIE_ETS.clsAbbonamenti) As Boolean
            Return FilterCode <> "" AndAlso p.strDesk.Trim.ToUpper = FilterCode
        End Function
    End Class
End Class
End Namespace
