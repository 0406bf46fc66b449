' Declares the designer side of an account import form: the WithEvents controls for registry
' choice, help text, status images, a progress bar and status-bar panels, plus the private string,
' counter and record-array state shared with the rest of the partial class. The constructor builds
' the controls and Dispose releases the component container.
Namespace AccountImport
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class ImportForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Public WithEvents cmbRegistro As System.Windows.Forms.ComboBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents lblHelp As System.Windows.Forms.Label
    Public WithEvents frameHelp As System.Windows.Forms.GroupBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents imageContiOK As System.Windows.Forms.PictureBox
    Public WithEvents ImageFattureOK As System.Windows.Forms.PictureBox
    Public WithEvents imageContiError As System.Windows.Forms.PictureBox
    Public WithEvents imageFattureError As System.Windows.Forms.PictureBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents frmBilancio As System.Windows.Forms.GroupBox
    Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Public WithEvents labeltop As System.Windows.Forms.Label
    Public WithEvents labelfondo As System.Windows.Forms.Label
    Public WithEvents frameBarradistato As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel

    ''' <summary>
    ''' These String fields are Nothing until assigned, so reading one before assignment gives
    ''' Nothing rather than an empty string.
    ''' </summary>
    Dim _basePath As String
    Dim _textValue2 As String
    Dim _currentCode As String
    Dim _textValue4 As String
    Dim _selectedRegistry As String
    Dim _lastInvoiceNumber As String
    Dim _textValue7 As String
    Dim _lineReference As String
    Dim _emptyValue As String
    Dim _textValue10 As String
    Dim _textValue11 As String
    Dim _textValue12 As String
    ''' <summary>
    ''' VB array bounds give the upper index, so this holds 11 records, indexes 0 to 10, matching
    ''' _rowLabels. Parts: 1 account code, 2 amount, 3 VAT code, 4 taxable amount, 6 sign, 7 description.
    ''' </summary>
    Dim _records(10) As Accounting.RecordExporter.FixedCharLayoutOne
    Dim _rowLabels(10) As String
    ''' <summary>
    ''' _rowsImported and _skippedRows start at zero, the Integer default.
    ''' </summary>
    Dim _masterAccountCode As String = "", _rowsImported As Integer, _skippedRows As Integer
    ''' <summary>
    ''' Bound 4 gives each of these two arrays five entries, indexes 0 to 4.
    ''' </summary>
    Dim _pathHeaders(4) As String
    Dim _columnHeaders(4) As String
    Dim _textValue13 As String
    Dim _textValue14 As String
    Dim _textValue15 As String
    Dim _numericValue As Integer
    Dim _codePrefix As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call, not during
        ' finalization, and the Nothing check covers a container that was never created.
        If Disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' The base call runs in both cases, so the form's own resources are always released.
        MyBase.Dispose(Disposing)
    End Sub

End Class
End Namespace
