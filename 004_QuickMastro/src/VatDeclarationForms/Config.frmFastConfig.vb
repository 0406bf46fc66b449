' Holds the designer-side half of a partial options form: its controls as public fields and a
' Dispose override that frees the component container before the base form cleans up.
Imports System.Data.SqlClient
Imports System.data
Imports Newtonsoft.Json.Linq
Imports System.Windows.Forms
Imports System.Net.Http
Imports Newtonsoft.Json
Imports Microsoft.VisualBasic.Compatibility.VB6

Namespace VatDeclarationForms
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class VatOptionsForm
    Inherits System.Windows.Forms.Form

#Region "Dispose"
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call; when Disposing is
        ' False, execution goes straight to the base class.
        If Disposing Then
            ' The container may still be Nothing if no designer component was ever added to it.
            If Not _components Is Nothing Then
                _components.Dispose()
            End If
        End If
        ' Runs on both paths, so the base form always releases its own resources.
        MyBase.Dispose(Disposing)
    End Sub
#End Region
#Region " Codice generato da Progettazione Windows Form "

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    Public ToolTipHelp As ToolTip
    ''' <summary>
    ''' WithEvents lets other parts of the partial class attach handlers through Handles clauses.
    ''' </summary>
    Public WithEvents txtCreditoIVAPrec As mrTextbox.mrTextbox
    Public WithEvents lblHelpCredIVA As Label
    Public WithEvents FrameCreditoIVA As GroupBox
    Public WithEvents chkRegForfetarioAge As CheckBox
    Public WithEvents txtAliqRegViaggi As mrTextbox.mrTextbox
    Public WithEvents txtCreditoDiCosto As mrTextbox.mrTextbox
    Public WithEvents Label10 As Label
    Public WithEvents helpAgViaggi As Label
    Public WithEvents LabelRegviaggi As Label
    Public WithEvents FrameRegMarg As GroupBox
    Public WithEvents chkRegMargGlob As CheckBox
    Public WithEvents chkRegMargForf As CheckBox
    Public WithEvents chkRegMargAnalit As CheckBox
    Public WithEvents chkIVAFORFETTARIA As CheckBox
#End Region

End Class
End Namespace
