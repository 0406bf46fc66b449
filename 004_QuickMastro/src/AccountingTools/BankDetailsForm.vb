' Declares the fields of a designer-generated Windows Forms dialog: a component container, a
' tooltip, a save dialog, grouped control arrays, a radio button collection, a group box, and a
' few private string and Short fields that hold form state.
Namespace AccountingTools
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class BankDetailsForm
    Inherits System.Windows.Forms.Form

    Private _components As System.ComponentModel.IContainer
    Public HelpToolTip As System.Windows.Forms.ToolTip
    Public SaveFileDialog As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these arrays' events, so one handler can serve every
    ''' indexed control in an array.
    ''' </summary>
    Friend WithEvents FrameBanca As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
    Friend WithEvents OptionSesso As FormControls.ControlCollections.RadioButtonCollection
    Friend WithEvents cmdSalvaAccessi As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Friend WithEvents txtBIC As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Friend WithEvents txtDataBlockFA As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Friend WithEvents txtDataBlockFV As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Friend WithEvents GB_EmailSettings As System.Windows.Forms.GroupBox

    ''' <summary>
    ''' Dim at class level is Private by default.
    ''' </summary>
    Dim _currentCode As String
    Private _periodIndex As Short
    Private _regOssCount2 As Short
    Private _cassaIndex As Short
    Private _regOssCount4 As Short

End Class
End Namespace
