' Written from its caller (the e-invoice creation screen's VAT-rate lookup, through the form's default
' instance): the list of VAT codes of the VAT table to pick one from.
Imports Apollo.ApolloAPI

Namespace QuickMastro
Public Class frm_ListaIVA
    Inherits Form

    ''' <summary>In: the code typed; out: the code chosen (unchanged when the dialog is left).</summary>
    Public Index_IVA As String = ""
    ''' <summary>Who asked; Analisi_Lista clears it when the typed code is in the table, so no choice is needed.</summary>
    Public arrivo As String = ""
    ''' <summary>Whether the caller goes back to its master data afterwards (kept for the caller).</summary>
    Public Tornare_Alla_Struttura_Anagrafica As Boolean
    Private ReadOnly _list As New ListBox With {.Dock = DockStyle.Fill}
    Private Const FIELD_CODE As String = "MASTRO_IVAANAGRAFICA_IVA_ALI_NUMERO"

    Public Sub New()
        Text = "IVA"
        Controls.Add(_list)
        AddHandler _list.DoubleClick, AddressOf Choose
        AddHandler _list.KeyDown, Sub(s, e) If e.KeyCode = Keys.Enter Then Choose(s, e)
    End Sub

    ''' <summary>Reads the VAT codes; when Index_IVA is one of them arrivo is cleared, else the list
    ''' is shown from the first code starting with what was typed.</summary>
    Public Sub Analisi_Lista()
        _list.Items.Clear()
        If Data.BatchRunner.OpenReportDateColumnTable("", False) Then
            sx_GoTop()
            Do While Not sx_Eof()
                Dim code As String = Trim(sx_GetString(FIELD_CODE))
                If code <> "" Then _list.Items.Add(code)
                sx_Skip(1)
            Loop
            sx_Close()
        End If
        Dim typed As String = Trim(Index_IVA)
        If typed <> "" AndAlso _list.Items.Contains(typed) Then
            arrivo = ""
            Exit Sub
        End If
        For i As Integer = 0 To _list.Items.Count - 1
            If _list.Items(i).ToString.StartsWith(typed, StringComparison.OrdinalIgnoreCase) Then _list.SelectedIndex = i : Exit For
        Next
    End Sub

    Private Sub Choose(sender As Object, e As EventArgs)
        If _list.SelectedItem Is Nothing Then Exit Sub
        Index_IVA = _list.SelectedItem.ToString
        DialogResult = DialogResult.OK
    End Sub
End Class
End Namespace
