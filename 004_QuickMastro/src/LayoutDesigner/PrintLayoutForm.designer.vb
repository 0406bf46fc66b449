Namespace LayoutDesigner
Partial Class PrintLayoutForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not _components Is Nothing Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdRegistro4 As System.Windows.Forms.Button
    Public WithEvents cmdRegistro3 As System.Windows.Forms.Button
    Public WithEvents cmdRegistro2 As System.Windows.Forms.Button
    Public WithEvents cmdRegistro1 As System.Windows.Forms.Button
    Public WithEvents FrameBottoni As System.Windows.Forms.GroupBox
    Public WithEvents cmdReset As System.Windows.Forms.Button
    Public WithEvents cmdAnteprima2 As System.Windows.Forms.Button
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents cmdServizi4 As System.Windows.Forms.Button
    Public WithEvents cmdCommerciale5 As System.Windows.Forms.Button
    Public WithEvents cmdProfessionisti4 As System.Windows.Forms.Button
    Public WithEvents cmdCommerciale1 As System.Windows.Forms.Button
    Public WithEvents cmdCommerciale2 As System.Windows.Forms.Button
    Public WithEvents cmdCommerciale3 As System.Windows.Forms.Button
    Public WithEvents cmdCommerciale4 As System.Windows.Forms.Button
    Public WithEvents cmdServizi1 As System.Windows.Forms.Button
    Public WithEvents cmdServizi2 As System.Windows.Forms.Button
    Public WithEvents cmdServizi3 As System.Windows.Forms.Button
    Public WithEvents cmdProfessionisti1 As System.Windows.Forms.Button
    Public WithEvents cmdProfessionisti2 As System.Windows.Forms.Button
    Public WithEvents cmdProfessionisti3 As System.Windows.Forms.Button
    Public WithEvents cmdRicevuta1 As System.Windows.Forms.Button
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents FrameScixsaVikpida As System.Windows.Forms.GroupBox
    Public WithEvents cmdSetLayout As System.Windows.Forms.Button
    Public WithEvents cmbLayout As System.Windows.Forms.ComboBox
    Public WithEvents txtTipoDocumento As mrTextbox.mrTextbox
    Public WithEvents IniLabel2 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents _Label3_28 As System.Windows.Forms.Label
    Public WithEvents _Label3_0 As System.Windows.Forms.Label
    Public WithEvents FrameCartaIntestata As System.Windows.Forms.GroupBox
    Public WithEvents cmdImportCoord As System.Windows.Forms.Button
    Public Shadows WithEvents HelpButton As System.Windows.Forms.Button
    Public WithEvents cmdXLS_FT As System.Windows.Forms.Button
#End Region 
End Class
End Namespace
