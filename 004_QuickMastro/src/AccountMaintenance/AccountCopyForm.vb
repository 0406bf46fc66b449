Imports System.ComponentModel

Namespace AccountMaintenance
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class AccountCopyForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only on an explicit Dispose call. On the finalizer path it is False,
        ' and other managed objects must not be touched then.
        If Disposing Then
            ' _components stays Nothing unless something assigns it, so the check avoids a
            ' NullReferenceException when no container was ever created.
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' The base call runs on both paths, so the form's window handle and child controls are
        ' always released.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Public HelpToolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' With WithEvents, assigning a new instance to one of these fields moves its Handles-clause
    ''' handlers to the new object. Setting the field to Nothing detaches them.
    ''' </summary>
    Public WithEvents cmdApplicaAbbina As System.Windows.Forms.Button
    Public WithEvents txtContoAbbinato_New As mrTextbox.mrTextbox
    Public WithEvents txtDeskAbb_NEW As mrTextbox.mrTextbox
    Public WithEvents txtContoAbbinato_Now As mrTextbox.mrTextbox
    Public WithEvents txtDeskAbb_NOW As mrTextbox.mrTextbox
    Public WithEvents LabelContoNow As Label
    Public WithEvents LabelContoAbbinato As Label
    Public WithEvents FrameCliForni As GroupBox
    Public WithEvents cmdDuplicaConti As Button
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPagCancella As TabPage
    Friend WithEvents TabPagAbbina As TabPage
    Friend WithEvents TabPagCliForni As TabPage
    Friend WithEvents TabPagAggiunge As TabPage
    Friend WithEvents TabPagDuplica As TabPage

    ''' <summary>
    ''' These fields hold no controls. Each starts at its type default until code assigns it: 0 for
    ''' Short, False for Boolean, Nothing for String.
    ''' </summary>
    Public _pageIndex As Short
    ''' <summary>
    ''' The string fields start as Nothing, not "". VB's = treats Nothing as equal to "", but
    ''' calling .Length or .Trim on an unset field throws.
    ''' </summary>
    Public _ledgerCode2 As String
    Public _accountCode As String
    Public _accountName As String
    Public _dareCode As String
    Public _avereCode As String
    Public _startLedger As String
    Public _isEditing As Boolean
    Public _endLedger As String
    Public _filterText As String
    Public _cleanupText As String
    Public _ledgerFilter As String
    Public _ceeDescription As String
    Public _ceeCode As String
    Public _clientName As String
    Public _clientCode As String
    Private _accountKind As String
    Private _pendingSelectionReset As Boolean
    Private _gridSortLocked As Boolean
    Private _contoFilterActive As Boolean
    Public _isContoFrameShown As Boolean
    Private _ledgerCode As String

End Class
End Namespace
