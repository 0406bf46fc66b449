' Searches the main menu window for functions whose caption contains a text. On Load, the leaf
' items of the caller's top menu strip and the visible CButtons nested anywhere in its controls
' are matched against pubTestoRicerca. Each match is kept in _found and its cleaned caption in the
' list box at the same index. RunEntry uses that shared index to click the original item. Both
' public fields must be set before the form loads.
Namespace QuickMastro
    ''' <summary>
    ''' The main menu's function search page: lists the menu items and menu buttons of pubfrmCaller
    ''' whose caption holds pubTestoRicerca; a double click (or Enter) runs the entry found.
    ''' </summary>
    Public Class frm_MenuRicerca
        Inherits System.Windows.Forms.Form

        Public pubTestoRicerca As String = ""
        Public pubfrmCaller As frm__MainMenu
        Friend WithEvents lstFunzioni As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}
        ''' <summary>
        ''' Parallel to lstFunzioni.Items: Add appends to both together, so list row i runs
        ''' _found(i).
        ''' </summary>
        Private ReadOnly _found As New List(Of Object)

        Public Sub New()
            Me.FormBorderStyle = FormBorderStyle.None
            Me.ControlBox = False
            Me.ShowInTaskbar = False
            Me.Controls.Add(lstFunzioni)
        End Sub

        Private Sub OnLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            lstFunzioni.Items.Clear()
            _found.Clear()
            ' With no caller or a blank search the list stays empty.
            If pubfrmCaller Is Nothing OrElse pubTestoRicerca.Trim = "" Then Exit Sub
            For Each item As ToolStripItem In pubfrmCaller._MenuStripTOP.Items
                AddMatches(item)
            Next
            AddButtons(pubfrmCaller)
        End Sub

        Private Sub AddMatches(ByVal item As ToolStripItem)
            Dim menuItem = TryCast(item, ToolStripMenuItem)
            If menuItem Is Nothing Then Exit Sub
            ' Only leaf items are listed; an item with a drop-down contributes its children
            ' instead.
            If menuItem.DropDownItems.Count = 0 Then
                Add(menuItem, menuItem.Text)
            Else
                For Each child As ToolStripItem In menuItem.DropDownItems
                    AddMatches(child)
                Next
            End If
        End Sub

        Private Sub AddButtons(ByVal parent As Control)
            For Each c As Control In parent.Controls
                ' A visible CButton is listed and not searched further. Every other control,
                ' hidden buttons included, is searched for nested controls.
                If TypeOf c Is CButtonLib.CButton AndAlso c.Visible Then Add(c, c.Text) Else AddButtons(c)
            Next
        End Sub

        Private Sub Add(ByVal entry As Object, ByVal caption As String)
            If caption Is Nothing OrElse caption.Trim = "" Then Exit Sub
            ' A case-insensitive substring test in the current culture: "iva" matches "Versamenti
            ' IVA".
            If caption.IndexOf(pubTestoRicerca.Trim, StringComparison.CurrentCultureIgnoreCase) < 0 Then Exit Sub
            _found.Add(entry)
            ' Removes accelerator ampersands so "&Stampa" shows as "Stampa".
            lstFunzioni.Items.Add(caption.Replace("&", "").Trim)
        End Sub

        ''' <summary>Runs the entry at the given row, as a click on it would.</summary>
        Public Sub RunEntry(ByVal index As Integer)
            ' SelectedIndex is -1 when no row is selected, so the call does nothing.
            If index < 0 OrElse index >= _found.Count Then Exit Sub
            If TypeOf _found(index) Is ToolStripMenuItem Then
                CType(_found(index), ToolStripMenuItem).PerformClick()
            Else
                CType(_found(index), CButtonLib.CButton).PerformClick()
            End If
        End Sub

        Private Sub OnPick(ByVal sender As Object, ByVal e As EventArgs) Handles lstFunzioni.DoubleClick
            RunEntry(lstFunzioni.SelectedIndex)
        End Sub

        Private Sub OnKey(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lstFunzioni.KeyDown
            If e.KeyCode = Keys.Enter Then RunEntry(lstFunzioni.SelectedIndex)
        End Sub
    End Class
End Namespace
