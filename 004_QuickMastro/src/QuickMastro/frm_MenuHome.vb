' Custom-draws the agenda grid's image cells, so each gets a gray inset border over a freshly
' painted background and its image centred at natural size. The constructor builds the form, runs
' Init and LoadHeaderInfo, then fills the agenda date box.
Imports System.Data.OleDb
Imports Microsoft.Web.WebView2.Core
Imports Microsoft.Web.WebView2.WinForms
Imports mrTextbox
Imports Newtonsoft.Json
Imports QuickMastro.BLManutenzione

Namespace QuickMastro
Partial Public Class frm_MenuHome
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmbNumEventi As ComboBox
    Friend WithEvents pictureClip As PictureBox
    Friend WithEvents pictureClipDel As PictureBox
    Friend WithEvents pictureClipMod As PictureBox
    Friend WithEvents chkChiusi As CheckBox
    Friend WithEvents chkLargeNumProg As CheckBox
    Friend WithEvents btnTEST As CButtonLib.CButton

    Private _isInitialized As Boolean = True
    Private _agendaLoaded As Boolean = False
    Private _isDirty As Boolean = False
    Private _pendingCount As Integer = 0
    Private _lastSelectedIndex As Integer = 0
    Private _addColumnIndex As Integer = 0
    Private _buttonColumnIndex As Integer = 0
    Private _agendaLoading As Boolean = False

    Public WithEvents flexAgenda As UC_FLEXGRID.UC_DataGridView
    Public WithEvents txtDataAgenda As mrTextbox.mrTextbox

    Public Sub New()
        InitializeComponent()
        Init()
        LoadHeaderInfo()
        txtDataAgenda.Text = Now.ToString("")
    End Sub

    Private Sub FlexAgendaCellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles flexAgenda.CellPainting

        ' Only data cells of image columns are taken over; header cells (index -1) and other
        ' columns keep the grid's default painting.
        If e.ColumnIndex >= 0 AndAlso TypeOf flexAgenda.Columns(e.ColumnIndex) Is DataGridViewImageColumn AndAlso Not (e.RowIndex < 0) Then

            ' The border rectangle is inset by this many pixels on every side, e.g. a 40x20 cell
            ' at (0,0) gives (1,1,38,18).
            Dim iBorderExternalClip As Integer = 1

            ' Ridisegna il bordo esterno e lo sfondo manualmente
            Dim r As New Rectangle(
            e.CellBounds.Left + iBorderExternalClip,
            e.CellBounds.Top + iBorderExternalClip,
            e.CellBounds.Width - 2 * iBorderExternalClip,
            e.CellBounds.Height - 2 * iBorderExternalClip
        )

            ' Disegna lo sfondo della cella per coprire la griglia nativa
            e.PaintBackground(e.ClipBounds, True)

            ' Disegna il bordo esterno
            Using p As New Pen(Color.Gray, 1) ' Colore e larghezza del bordo esterno
                e.Graphics.DrawRectangle(p, r)
            End Using

            ' Se c'è un'immagine, centrala
            If flexAgenda.Rows(e.RowIndex).Cells(e.ColumnIndex).Value IsNot Nothing Then
                ' CType throws if the cell holds a non-Image value.
                Dim oImg As Image = CType(flexAgenda.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, Image)
                ' Disegno l'immagine
                Dim oX As Integer = r.Left + (r.Width - oImg.Width) \ 2
                Dim oY As Integer = r.Top + (r.Height - oImg.Height) \ 2
                ' The explicit size draws the image unscaled.
                e.Graphics.DrawImage(oImg, oX, oY, oImg.Width, oImg.Height)
            End If

            ' Indica che abbiamo finito di disegnare questa cella
            e.Handled = True
        End If
    End Sub

End Class
End Namespace
