Namespace QuickMastro
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_FTE_GeneraFornitura
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents panelBigRight As System.Windows.Forms.Panel
    Friend WithEvents panelGriglia As System.Windows.Forms.Panel
    Friend WithEvents panelTabControl As System.Windows.Forms.Panel
    Friend WithEvents panelBottoni As System.Windows.Forms.Panel
    Friend WithEvents btnCreaFornitura As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents DateTimePickerEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePickerStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents panelTop As System.Windows.Forms.Panel
    Friend WithEvents LabelTop As System.Windows.Forms.Label
    Friend WithEvents PanelProgressBar As System.Windows.Forms.Panel
    Friend WithEvents LabelProgressBottom As System.Windows.Forms.Label
    Friend WithEvents LabelProgressTop As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RB_REGISTRO4 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_REGISTRO3 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_REGISTRO2 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_REGISTRO1 As System.Windows.Forms.RadioButton
    Friend WithEvents btnLoadData As System.Windows.Forms.Button
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents chkSelPerData As System.Windows.Forms.CheckBox
    Friend WithEvents gbSelezionePerData As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtPickerSel_END As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtPickerSel_INI As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkSelNoGenerati As System.Windows.Forms.CheckBox
    Friend WithEvents btnApplicaSelezione As System.Windows.Forms.Button
    Friend WithEvents chkSelPerNumero As System.Windows.Forms.CheckBox
    Friend WithEvents GB_SelNumero As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSelNumeroEND As System.Windows.Forms.TextBox
    Friend WithEvents txtSelNumeroINI As System.Windows.Forms.TextBox
    Friend WithEvents btnUncheckedAll As System.Windows.Forms.Button
    Friend WithEvents chkMostraSenzaFornitura As System.Windows.Forms.CheckBox
    Friend WithEvents dgwLISTA As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents chkAnalitico As System.Windows.Forms.CheckBox
    Friend WithEvents cmdFirmaFile As System.Windows.Forms.Button
    Friend WithEvents ImageListFirma As System.Windows.Forms.ImageList
    Friend WithEvents cbSelAll As System.Windows.Forms.CheckBox
    Friend WithEvents chkFVImportate As System.Windows.Forms.CheckBox
    Friend WithEvents cmdOpenFolderXML As System.Windows.Forms.Button
    Friend WithEvents chkShowEscluse As System.Windows.Forms.CheckBox
    Friend WithEvents txtNomeFornitura As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdXLS As System.Windows.Forms.Button

    Private _attachColumn As Integer
    Private _selectedCount As Integer
    Private _fileColumn As Integer
    Public pubDataIni As String
    Public pubDataEnd As String
    Public pubNUMREGISTRO As Integer
    Private _fileBytes As Byte()
End Class
End Namespace
