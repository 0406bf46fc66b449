' Declares the controls and private state fields of a Windows Forms main window as a
' designer-generated partial class, and releases its component container when the form is
' disposed.
Imports ProgressDialogs
Imports FormControls

Namespace Associations
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public ToolTipHelp As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets methods of this class attach handlers to these controls with Handles
    ''' clauses.
    ''' </summary>
    Public WithEvents CheckHashFiles As CheckBox
    Public WithEvents cmdRipristino As CButtonLib.CButton
    Public WithEvents cmdCreaAzienda As CButtonLib.CButton
    Public WithEvents cmdLAN As CButtonLib.CButton
    Public WithEvents cmdData As CButtonLib.CButton
    Public WithEvents cmdReports As CButtonLib.CButton
    Public WithEvents cmdAgendaMultipla As CButtonLib.CButton
    Public WithEvents chkXBRL As CheckBox
    Public WithEvents FlexGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents GroupBoxHeader As GroupBox

    Private _displayMode As Short
    Private _refreshCounter As Integer
    Private _exitState As Short
    Private _hostWindow As ProgressForm
    Private _backgroundImage As Image
    Private _backgroundImage2 As Image

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on an explicit dispose; on the finalizer path (False)
        ' they are left alone.
        If disposing Then
            ' components stays Nothing when no container was created, so the check avoids a null
            ' reference.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs in both paths so the form's own resources are released.
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
