' Designer-side half of a Windows Forms form: it declares the form's controls (check boxes,
' buttons, a combo box, a save dialog and a tooltip) together with plain value fields, and
' releases the component container on disposal. Other parts of the class or outside code read and
' set the public fields directly.
Namespace VatRegisters2
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class VatRegisterForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Components are released only on an explicit Dispose, when Disposing is True; from the
        ' finalizer they may already have been collected.
        If Disposing Then
            ' The container can be Nothing if no component was ever added, so the check avoids a
            ' NullReferenceException.
            If Not Me._components Is Nothing Then
                Me._components.Dispose()
            End If
        End If
        ' The base call runs on both paths, so the form's own handle and child controls are still
        ' freed.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls; assigning a new control to the field
    ''' rewires those handlers.
    ''' </summary>
    Public WithEvents chkNascondiImporti As System.Windows.Forms.CheckBox
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents chkBolleNO_ADD As System.Windows.Forms.CheckBox
    Public WithEvents chkBolleNO_DS As System.Windows.Forms.CheckBox
    Public WithEvents cmdApplica As System.Windows.Forms.Button
    Public WithEvents chkShowCodConto As System.Windows.Forms.CheckBox
    Public WithEvents chkRaggruppaArt As System.Windows.Forms.CheckBox
    Public WithEvents chkLotti As System.Windows.Forms.CheckBox
    Public WithEvents chkOrdiniConv As System.Windows.Forms.CheckBox
    Public WithEvents chkOrdini As System.Windows.Forms.CheckBox
    Public WithEvents chkTuttiRegistri As System.Windows.Forms.CheckBox
    Public WithEvents chkEsclude As System.Windows.Forms.CheckBox
    Public WithEvents cmbGruppo As System.Windows.Forms.ComboBox
    Public WithEvents chkConvertiti As System.Windows.Forms.CheckBox
    Public WithEvents chkOrdinaData As System.Windows.Forms.CheckBox
    Public WithEvents chkBolleCarico As System.Windows.Forms.CheckBox
    Public WithEvents ChkFatture As System.Windows.Forms.CheckBox
    Public _saveDialog As System.Windows.Forms.SaveFileDialog

    ''' <summary>
    ''' These are public fields rather than properties, so any caller can change them without
    ''' validation or notification.
    ''' </summary>
    Public _firstShortValue As Short
    Public _firstTextValue As String
    Public ExportDate As String
    Public RegIndex As Integer
    Public _secondShortValue As Short
    Public _flagValue As Boolean
    Public DateFrom As String
    Public DateTo As String
    ''' <summary>
    ''' Dim at class level makes these fields Private, so only this class's parts can see them.
    ''' </summary>
    Dim _firstShortField As Short
    Dim _secondShortField As Short
    Dim _thirdShortField As Short
    Dim _textField As String
    Dim _firstDoubleValue As Double
    Dim _secondDoubleValue As Double
    Dim _thirdDoubleValue As Double
    Dim _fourthDoubleValue As Double
    Dim _fifthDoubleValue As Double
    Dim _isEnabledFlag As Boolean

End Class
End Namespace
