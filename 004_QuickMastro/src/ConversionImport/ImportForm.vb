' Declares the designer half of a partial Windows Forms class: its buttons, check boxes, group
' boxes, labels and mrTextbox fields, a tooltip, a save dialog, and a set of public and private
' fields that hold the form's state. Only Dispose has logic here. It releases the component
' container and then passes control to the base form, so all disposal runs through this one
' override.
Imports UC_FLEXGRID
Imports System.Runtime.InteropServices
Imports vb = Microsoft.VisualBasic


Namespace ConversionImport
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class ImportForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only when Disposing is True. On the finalizer path
        ' (False), other managed objects may already be collected, so they are left alone.
        If Disposing Then
            ' _components stays Nothing if no container was ever created, and this check avoids
            ' calling Dispose on Nothing.
            If Not (Me._components Is Nothing) Then
                Me._components.Dispose()
            End If
        End If
        ' The base call runs on both paths, so the form's window handle and child controls are
        ' always released.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Public _toolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents makes any handler bound with a Handles clause follow the control when the field
    ''' is reassigned.
    ''' </summary>
    Public WithEvents cmdCheckConv As System.Windows.Forms.Button
    Public WithEvents cmdXLS As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents FrameXLS As System.Windows.Forms.GroupBox
    Public WithEvents chkAnnoPrec5 As System.Windows.Forms.CheckBox
    Public WithEvents chkAnnoPrec4 As System.Windows.Forms.CheckBox
    Public WithEvents chkAnnoPrec3 As System.Windows.Forms.CheckBox
    Public WithEvents chkAnnoPrec2 As System.Windows.Forms.CheckBox
    Public WithEvents chkAnnoPrec As System.Windows.Forms.CheckBox
    Public WithEvents chkConvertite As System.Windows.Forms.CheckBox
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents txtCliente As mrTextbox.mrTextbox
    Public WithEvents mskData2 As mrTextbox.mrTextbox
    Public WithEvents mskData1 As mrTextbox.mrTextbox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lblConto As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents chkShowOnlyDocParz As System.Windows.Forms.CheckBox
    Public WithEvents cmdImportParz As System.Windows.Forms.Button
    Public WithEvents ChkSelAll As System.Windows.Forms.CheckBox
    Public WithEvents chkRipresaEstremiDDT As System.Windows.Forms.CheckBox

    Public _saveDialog As System.Windows.Forms.SaveFileDialog
    Public SelectedCode As String
    Public DialogFilter As String
    Public IsSearchPending As Boolean
    Public SearchKey As String
    Public DocumentNumber As String
    Public SelectedCustomer As String
    Public SelectedSeries As String
    Public SequenceNumber As Short
    Public OperationType As String
    Public SelectedDocumentKey As String

    Public _selectedDocuments As List(Of String)
    Public _excludedDocuments As List(Of String)
    Public DialogResultCode As Short
    Public IsDataChanged As Boolean
    Public _selectAllEnabled As Boolean

    ''' <summary>
    ''' These counters are Short, so each can hold at most 32767.
    ''' </summary>
    Private LoadedRowCount As Short
    Private _currentRow As Short
    Private _columnCount As Short

    Private _selectedAccount As String
End Class
End Namespace
