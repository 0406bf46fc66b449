' Declares part of a Windows Forms form: the controls and file dialogs it holds, plus private
' fields for layout state. No methods appear here, so these fields only hold state.
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports FormControls.ControlCollections

Namespace LayoutDesigner
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class PrintLayoutForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Private _components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Public and declared without WithEvents, so other code can reach the tooltip, but Handles
    ''' clauses cannot bind to its events.
    ''' </summary>
    Public ToolTipHelp As System.Windows.Forms.ToolTip


    Friend WithEvents lblINI2 As Label
    Friend WithEvents cmdHelp As Button
    Friend WithEvents chkXLS_FT As CheckBox
    ''' <summary>
    ''' Both file dialogs are also Public without WithEvents, so Handles clauses cannot bind to
    ''' their events.
    ''' </summary>
    Public ImageOpenDialog As OpenFileDialog
    Public LayoutSaveDialog As SaveFileDialog
    Friend WithEvents GroupBoxDestra As GroupBox

#End Region

    ''' <summary>
    ''' Dim at class level makes each of these fields Private. None is initialised here, so strings
    ''' start as Nothing, numbers at zero and Booleans as False.
    ''' </summary>
    Dim _layoutKind As Short
    Dim _columnComboList As String
    Dim _currentFilter As String
    Dim _lastFilterText As String
    Dim _layoutNameText As String
    Dim _layoutLabelLeft As String
    Dim _backgroundPathText As String
    Dim _exportPathText As String
    Dim _importPathText As String
    Dim _headerSetText As String
    Dim _showHeader As Integer
    Dim _leftMarginValue As Integer
    Dim _rightMarginValue As Integer
    Dim _columnCount As Integer
    Dim _rowCount As Integer
    Dim _pageCount As Integer
    Dim _isLogoEnabled As Boolean
    Dim _currentIndex As Short
    Dim _isBackgroundEnabled As Boolean

End Class
End Namespace
