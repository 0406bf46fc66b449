' Designer-side half of a Windows Forms form: it declares the form's controls, a tooltip, an
' open-file dialog and status-strip labels, plus plain state fields shared with the rest of the
' partial class. Dispose releases the designer component container before handing off to the base
' Form, which tears down the child controls.
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.Rendering

Imports ICSharpCode.SharpZipLib
Imports ICSharpCode.SharpZipLib.Zip

Imports GemBox.Spreadsheet


Namespace Accounting4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class AccountForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call (Disposing True), not
        ' when reached from a finalizer.
        If Disposing Then
            ' The container may be Nothing, so it is checked before use.
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' The base call runs on both paths, so the Form's own resources are always released.
        MyBase.Dispose(Disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    Public _toolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets handler methods elsewhere in the class bind to these controls through
    ''' Handles clauses.
    ''' </summary>
    Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents cmdAllegaIns As System.Windows.Forms.Button
    Public WithEvents cmdShowAllegato As System.Windows.Forms.Button
    Public WithEvents cmdEraseAllegato As System.Windows.Forms.Button
    Public WithEvents frameAllegati As System.Windows.Forms.GroupBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents txtTypeDoc As System.Windows.Forms.Label
    Public _openFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents _StatusBar1_Panel11 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel12 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel13 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel14 As System.Windows.Forms.ToolStripStatusLabel

    ''' <summary>
    ''' These are Public, unlike the Dim fields below, so code outside the form can set or read
    ''' them.
    ''' </summary>
    Public RequestedKey As String
    Public CurrentNumber As String
    Public DocumentType As String

    Dim CurrentRowCount As Integer
    Dim AttachmentPath As String
    Dim PendingDescription As String
    Dim IsEditing As Boolean
    Dim IsFiltered As Boolean
    Dim ExtraCodeOne As String
    Dim ExtraCodeTwo As String
    Dim ExtraCodeThree As String
    Dim ExtraCodeFour As String
    Dim AttachmentFileName As String
    Dim IsLocked As Boolean
    Dim IsBusy As Boolean
    Public ShouldSubmit As Boolean
    Dim LastSearchResult As String
    Dim _partyKind As String


End Class
End Namespace
