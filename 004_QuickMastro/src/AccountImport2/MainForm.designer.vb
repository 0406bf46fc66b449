Namespace AccountImport2
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form
#Region "Codice generato da Progettazione Windows Form "
    Public WithEvents OptClienti As System.Windows.Forms.RadioButton
    Public WithEvents cmdFile As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents _lblSepara_14 As System.Windows.Forms.Label
    Public WithEvents FrameHeader As System.Windows.Forms.GroupBox
    Public WithEvents _cmbField_26 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_25 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_24 As System.Windows.Forms.ComboBox
    Public WithEvents flexGrigliaDati As UC_FLEXGRID.UC_DataGridView
    Public WithEvents chkEscludiHeader As System.Windows.Forms.CheckBox
    Public WithEvents _cmbField_23 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_22 As System.Windows.Forms.ComboBox
    Public WithEvents chkForzaAggiornamento As System.Windows.Forms.CheckBox
    Public WithEvents comboMastro As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_21 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_20 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_19 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_18 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_17 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_16 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_15 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_6 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_14 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_13 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_12 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_11 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_10 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_9 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_8 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_7 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_5 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_4 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_3 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_2 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_1 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbField_0 As System.Windows.Forms.ComboBox
    Public WithEvents cmdRegistra As System.Windows.Forms.Button
    Public WithEvents FieldLabel26 As System.Windows.Forms.Label
    Public WithEvents FieldLabel25 As System.Windows.Forms.Label
    Public WithEvents FieldLabel24 As System.Windows.Forms.Label
    Public WithEvents FieldLabel23 As System.Windows.Forms.Label
    Public WithEvents FieldLabel22 As System.Windows.Forms.Label
    Public WithEvents lblMastro As System.Windows.Forms.Label
    Public WithEvents FieldLabel21 As System.Windows.Forms.Label
    Public WithEvents FieldLabel20 As System.Windows.Forms.Label
    Public WithEvents FieldLabel19 As System.Windows.Forms.Label
    Public WithEvents FieldLabel18 As System.Windows.Forms.Label
    Public WithEvents FieldLabel17 As System.Windows.Forms.Label
    Public WithEvents FieldLabel16 As System.Windows.Forms.Label
    Public WithEvents FieldLabel15 As System.Windows.Forms.Label
    Public WithEvents FieldLabel14 As System.Windows.Forms.Label
#End Region
End Class
End Namespace
