' Declares a Windows Forms form's controls, a set of public string and flag fields, and the
' component container that Dispose releases. The constructor runs InitializeComponent, and field
' initializers such as the RadioButtonArray and the resource string run before it. Disposal frees
' the container first and then hands off to the base form.
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.Rendering

Namespace PriceListMaintenance
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class PriceListForm
        Inherits System.Windows.Forms.Form

        Public Sub New()
            InitializeComponent()
        End Sub

        'Form overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
            ' Managed components are released only on an explicit Dispose call, not during
            ' finalization, when they may already have been collected.
            If Disposing Then
                If Not (_components Is Nothing) Then
                    _components.Dispose()
                End If
            End If
            ' The base form's disposal runs in both cases, after the container, so the form's own
            ' window resources are released as well.
            MyBase.Dispose(Disposing)
        End Sub

        'Required by the Windows Form Designer
        Private _components As System.ComponentModel.IContainer
        Public HelpToolTip As System.Windows.Forms.ToolTip
        Public WithEvents cmdAzzera As System.Windows.Forms.Button
        Public WithEvents cmdImporta As System.Windows.Forms.Button
        Public WithEvents FrameImport As System.Windows.Forms.GroupBox
        Public WithEvents cmbListino As System.Windows.Forms.ComboBox
        Public WithEvents cmdCambiaPrezzi As System.Windows.Forms.Button
        Public WithEvents txtaliquota As mrTextbox.mrTextbox
        Public WithEvents LabelDimensione As System.Windows.Forms.Label
        Public WithEvents Label3 As System.Windows.Forms.Label
        Public WithEvents Label9 As System.Windows.Forms.Label
        Public WithEvents Frame2 As System.Windows.Forms.GroupBox
        Public OpenFileDialog As System.Windows.Forms.OpenFileDialog
        Public SaveFileDialog As System.Windows.Forms.SaveFileDialog
        Public WithEvents cmdNewSel As System.Windows.Forms.Button
        Public WithEvents FrameSingolo As System.Windows.Forms.GroupBox
        Public WithEvents ExportXlsButton As System.Windows.Forms.Button
        ''' <summary>
        ''' Created at declaration, so the array already exists before InitializeComponent runs and
        ''' can have buttons added to it there.
        ''' </summary>
        Friend WithEvents OptCliente As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray()

        Public PriceListIndex As Short

        Public _sourceFilePath As String
        Public _importFileName As String
        Public DefaultFilter As String
        Public _selectAllRows As Boolean
        Public _priceListName As String
        Public _defaultGroup As String
        Public _customerCode As String
        Public _itemCode As String
        Public _itemDescription As String
        Public _unitPrice As String
        Public _unitName As String
        Public _notes As String
        Private _isImporting As Boolean
        ''' <summary>
        ''' Looked up once per instance when the form is constructed, from the shared string
        ''' resource table.
        ''' </summary>
        Private ReadOnly DITTA_ As String = Resources2.StringTable.GetString2(1720)
        ''' <summary>
        ''' Two message text constants are declared in a single statement.
        ''' </summary>
        Private Const COD_INESISTENTE As String = "Codice inesistente", NO_REC_PRESENTE As String = "Nessun record presente"
    End Class
End Namespace
