Namespace AccountEntry
Partial Class DeferredVatForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (ComponentContainer Is Nothing) Then
                ComponentContainer.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private ComponentContainer As System.ComponentModel.IContainer

    Public WithEvents cmdAllegaIns As Button
    Public WithEvents cmdShowAllegato As Button
    Public WithEvents cmdEraseAllegato As Button
    Public WithEvents frameAllegati As GroupBox
    Public WithEvents cmdOK As Button
    Public WithEvents cmdCancel As Button
    Public WithEvents Frame3 As GroupBox
    Public WithEvents Label6 As Label
    Public WithEvents txtTypeDoc As Label
    Public WithEvents mskProgress As Label
    Public WithEvents FrameNumProg As GroupBox
    Public WithEvents mskDataDoc As mrTextbox.mrTextbox
    Public WithEvents mskDataReg As mrTextbox.mrTextbox
    Public WithEvents Label2 As Label
    Public WithEvents Label1 As Label
    Public WithEvents FrameData As GroupBox
    Public WithEvents lblTipoDoc As Label
    Public WithEvents Frame5 As GroupBox
    Public WithEvents cmdListaFatture As Button
    Public WithEvents cmdNonSaldate As Button
    Public WithEvents frameListaFT As GroupBox
    Public WithEvents chkSuReddito As CheckBox
    Public WithEvents mskDeskOp As mrTextbox.mrTextbox
    Public WithEvents Label10 As Label
    Public WithEvents FrameDescrizione As GroupBox
End Class
End Namespace
