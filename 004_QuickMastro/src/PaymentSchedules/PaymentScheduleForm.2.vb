' Declares the designer-managed controls of the payment schedule form: two group boxes, OK and
' exit buttons, a check box paired with a custom text box, a label, and a one-panel status strip.
Namespace PaymentSchedules
Partial Friend Class PaymentScheduleForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these fields, so assigning a new control to one
    ''' rewires its handlers automatically.
    ''' </summary>
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents chkTotale As System.Windows.Forms.CheckBox
    Public WithEvents txtTotale As mrTextbox.mrTextbox
    Public WithEvents lblResiduo As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
#End Region
End Class
End Namespace
