' Designer-side half of a Windows Forms form that declares its controls (CButtonLib buttons
' grouped in GroupBoxes, plus a PictureBox) as WithEvents fields and frees the component container
' when the form is disposed. Two public fields let other code store state on the form instance.
Namespace QuickMastro
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_MenuIVA
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form's Dispose still runs even if disposing the
        ' component container throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True), never during
            ' finalization, and only if the container was actually created.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers bind to these buttons with Handles clauses, and Friend makes them
    ''' reachable from anywhere in the same assembly.
    ''' </summary>
    Friend WithEvents btnRescontoPeriodico As CButtonLib.CButton
    Friend WithEvents btnResocontoAnnuale As CButtonLib.CButton
    Friend WithEvents btnLibroGiornale As CButtonLib.CButton
    Friend WithEvents btnLibroMastro As CButtonLib.CButton
    Friend WithEvents btnLibroInventari As CButtonLib.CButton
    Friend WithEvents cmdLibroCespiti As CButtonLib.CButton
    Friend WithEvents btnVersamentiIVA As CButtonLib.CButton
    Friend WithEvents cmdRiepilogoIVA As CButtonLib.CButton
    Friend WithEvents btnRegVendite1 As CButtonLib.CButton
    Friend WithEvents btnRegAcquisti As CButtonLib.CButton
    Friend WithEvents btnRegCorrispettivi As CButtonLib.CButton
    Friend WithEvents btnF24 As CButtonLib.CButton
    Friend WithEvents btnInversioneContabile As CButtonLib.CButton
    Friend WithEvents btnEsterometro As CButtonLib.CButton
    Friend WithEvents btnRegIvaDifferita As CButtonLib.CButton
    Friend WithEvents btnCronRegIncPag As CButtonLib.CButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdFattureIncPgPendenti As CButtonLib.CButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GB_REGIVAORD As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxIVA As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnPlafondIVA As CButtonLib.CButton
    Friend WithEvents btnAnnotazioni As CButtonLib.CButton
    Friend WithEvents GB_SEMPLIFICATA As System.Windows.Forms.GroupBox
    Friend WithEvents btnRegCorrispettivi_Semp As CButtonLib.CButton
    Friend WithEvents btnRegVendite_Semp_1 As CButtonLib.CButton
    Friend WithEvents btnRegAcquisti_Semp As CButtonLib.CButton

    ''' <summary>
    ''' These public fields are not initialised here, so they hold Nothing and False until something
    ''' assigns them.
    ''' </summary>
    Public pubLastActiveForm As Form
    Public pubIsFromMenu As Boolean
End Class
End Namespace
