Namespace Invoicing2
Partial Class AccountEntryForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If _components IsNot Nothing Then _components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Public WithEvents txtDescriConto As mrTextbox.mrTextbox
    Public WithEvents chkSoggARitenuta As System.Windows.Forms.CheckBox
    Public WithEvents FrameRitenuta As System.Windows.Forms.GroupBox
    Public WithEvents chkAllBlacks As System.Windows.Forms.CheckBox
    Public WithEvents chkAutoFattura As System.Windows.Forms.CheckBox
    Public WithEvents cmdRicopia As System.Windows.Forms.Button
    Public WithEvents cmbBlackList As System.Windows.Forms.ComboBox
    Public WithEvents cmdCheckCodFiscale As System.Windows.Forms.Button
    Public WithEvents cmdCheckIVAAnagrTrib As Button
    Public WithEvents cmdAllegaIns As System.Windows.Forms.Button
    Public WithEvents cmdShowAllegato As System.Windows.Forms.Button
    Public WithEvents cmdEraseAllegato As System.Windows.Forms.Button
    Public WithEvents frameAllegati As System.Windows.Forms.GroupBox
    Public WithEvents chkAgente As System.Windows.Forms.CheckBox
    Public WithEvents _Label8_37 As System.Windows.Forms.Label
    Public WithEvents FrameAgente As System.Windows.Forms.GroupBox
    Public WithEvents txtNumIscrAlbo As mrTextbox.mrTextbox
    Public WithEvents cmdGoogleMapStrada As System.Windows.Forms.Button
    Public WithEvents cmbMastroDuplicazione As System.Windows.Forms.ComboBox
    Public WithEvents chkDuplica As System.Windows.Forms.CheckBox
    Public WithEvents FrameDuplica As System.Windows.Forms.GroupBox
    Public WithEvents CheckAnagraficaComune As System.Windows.Forms.CheckBox
    Public WithEvents cmbTipoSoggetto As System.Windows.Forms.ComboBox
    Public WithEvents txtRagione As mrTextbox.mrTextbox
    Public WithEvents txtPIVA As mrTextbox.mrTextbox
    Public WithEvents txtIndirizzo As mrTextbox.mrTextbox
    Public WithEvents txtCodFiscale As mrTextbox.mrTextbox
    Public WithEvents txtProv As mrTextbox.mrTextbox
    Public WithEvents txtCitta As mrTextbox.mrTextbox
    Public WithEvents txtCap As mrTextbox.mrTextbox
    Public WithEvents txtSTATO As mrTextbox.mrTextbox
    Public WithEvents txtNatoA As mrTextbox.mrTextbox
    Public WithEvents txtNatoIl As mrTextbox.mrTextbox
    Public WithEvents txtRagioneExtra As mrTextbox.mrTextbox
    Public WithEvents txtTelefono As mrTextbox.mrTextbox
    Public WithEvents txtFax As mrTextbox.mrTextbox
    Public WithEvents txtEmail As mrTextbox.mrTextbox
    Public WithEvents txtCellulare As mrTextbox.mrTextbox
End Class
End Namespace
