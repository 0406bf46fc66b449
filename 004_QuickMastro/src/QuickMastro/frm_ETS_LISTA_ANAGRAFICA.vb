' The ETS member picker (written from its callers: the member, card-holder, sponsor, donor, office and
' instructor screens). The caller sets the search (a code, or tax code / surname / name), calls
' SetListaOmonimie and shows the form modally; a double-click or Enter on a row returns that person in
' the pubRET_ fields, closing without a pick leaves pubRET_CODANA empty.
Imports Apollo.ApolloAPI

Namespace QuickMastro
Public Class frm_ETS_LISTA_ANAGRAFICA
    Inherits System.Windows.Forms.Form

    Public pubCodAna As String = ""
    Public pubCodFiscale As String = ""
    Public pubCognome As String = ""
    Public pubNome As String = ""

    Public pubRET_CODANA As String = ""
    Public pubRET_COGNOME As String = ""
    Public pubRET_NOME As String = ""
    Public pubRET_CODFISCALE As String = ""
    Public pubRET_DOB As String = ""
    Public pubRET_COB As String = ""
    Public pubRET_SOB As String = ""
    Public pubRET_POB As String = ""

    Friend WithEvents gridLista As DataGridView

    ' Member-table fields shown, in column order: code, surname, name, tax code, birth date, birth town, country, province.
    Private ReadOnly _fields As String() = {"CODANA", "COGNOME", "NOME", "CODFIS", "DOB", "COB", "SOB", "POB"}
    Private ReadOnly _headers As Integer() = {772640, 460622, 460640, 772846, 800692, 800702, 801762, 801772}

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        gridLista = New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
            .AllowUserToDeleteRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False,
            .RowHeadersVisible = False}
        For Each f As Integer In _headers
            gridLista.Columns.Add("c" & f, StringTable.GetString2(f))
        Next
        ClientSize = New Size(760, 360)
        StartPosition = FormStartPosition.CenterParent
        KeyPreview = True
        Controls.Add(gridLista)
    End Sub

    ''' <summary>
    ''' Fills the list from the member table: the person with pubCodAna when it is set, else everyone
    ''' with the tax code pubCodFiscale or whose surname (and name, when given) starts with the ones searched.
    ''' </summary>
    Public Sub SetListaOmonimie()
        gridLista.Rows.Clear()
        If Not Global.Data.BatchRunner.RunSecondaryTagSync("", True) Then Exit Sub
        sx_Select(Global.Data.BatchRunner.Setting126)
        sx_GoTop()
        Do Until sx_Eof()
            If Not sx_Deleted() Then
                Dim v As String() = _fields.Select(Function(f) Mod_VARIE_ETS.EtsAnaGet(f)).ToArray()
                If Matches(v(0), v(3), v(1), v(2)) Then gridLista.Rows.Add(v)
            End If
            sx_Skip(1)
        Loop
        sx_Close()
    End Sub

    Private Function Matches(codAna As String, codFis As String, cognome As String, nome As String) As Boolean
        If pubCodAna.Trim <> "" Then Return codAna = pubCodAna.Trim
        If pubCodFiscale.Trim <> "" AndAlso codFis.ToUpper = pubCodFiscale.Trim.ToUpper Then Return True
        If pubCognome.Trim = "" Then Return False
        Return cognome.ToUpper.StartsWith(pubCognome.Trim.ToUpper) AndAlso nome.ToUpper.StartsWith(pubNome.Trim.ToUpper)
    End Function

    Private Sub PickRow(row As Integer)
        If row < 0 OrElse row >= gridLista.Rows.Count Then Exit Sub
        Dim c As DataGridViewCellCollection = gridLista.Rows(row).Cells
        pubRET_CODANA = CStr(c(0).Value) : pubRET_COGNOME = CStr(c(1).Value) : pubRET_NOME = CStr(c(2).Value)
        pubRET_CODFISCALE = CStr(c(3).Value) : pubRET_DOB = CStr(c(4).Value) : pubRET_COB = CStr(c(5).Value)
        pubRET_SOB = CStr(c(6).Value) : pubRET_POB = CStr(c(7).Value)
        Close()
    End Sub

    Private Sub gridLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridLista.CellDoubleClick
        PickRow(e.RowIndex)
    End Sub

    Private Sub OnKeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter AndAlso gridLista.CurrentRow IsNot Nothing Then e.Handled = True : PickRow(gridLista.CurrentRow.Index)
        If e.KeyCode = Keys.Escape Then Close()
    End Sub
End Class
End Namespace
