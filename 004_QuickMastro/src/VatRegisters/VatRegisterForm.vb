' Holds the designer-generated half of a Windows Forms dialog: the control fields, the form's
' public and private state fields, and a Dispose override that releases the designer's component
' container before the base form cleans up. No logic here reads or writes the state fields; they
' only carry values between the form's other members.
Namespace VatRegisters
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Friend Partial Class VatRegisterForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Designer components are released only on an explicit Dispose call (Disposing = True),
        ' not when called from a finalizer.
        If Disposing Then
            ' The container stays Nothing if the designer created no components, so this check
            ' prevents a NullReferenceException.
            If Not _components Is Nothing Then
                _components.Dispose()
            End If
        End If
        ' Runs on both paths, so the base form always releases its own resources.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Public _toolTip As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' Declared WithEvents so Handles clauses can bind to these controls; assigning a new control
    ''' to the field moves the handlers to it.
    ''' </summary>
    Public WithEvents cmdAzzeraGiacenzeNeg As System.Windows.Forms.Button
    Public WithEvents OptionOF As System.Windows.Forms.RadioButton
    Public WithEvents OptionDC As System.Windows.Forms.RadioButton
    Public WithEvents cmdLifo As System.Windows.Forms.Button
    Public WithEvents FrameRielabora As System.Windows.Forms.GroupBox
    Public _saveFileDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents cmdGiacenze As System.Windows.Forms.Button
    Public WithEvents cmdAnnulla As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents cmdXLS As System.Windows.Forms.Button
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents chkEscludiGiacenzaZero As System.Windows.Forms.CheckBox
    Public WithEvents chkShowCodEAN As System.Windows.Forms.CheckBox
    Public WithEvents chkLastPrice As System.Windows.Forms.CheckBox
    Public WithEvents chkNoMov As System.Windows.Forms.CheckBox
    Public WithEvents chkPrezzo As System.Windows.Forms.CheckBox
    Public WithEvents chkRigaSingola As System.Windows.Forms.CheckBox

    Public PageCounter As Short
    Public _customerText As String
    Public ReferenceDate As String
    Public RowCounter As Integer
    Public _groupShort As Short
    Public _isPrintEnabled As Boolean
    Public DateFrom As String
    Public DateTo As String

    Private _sortShort As Short
    Private _filterShort As Short
    Private _levelShort As Short
    Private _filterText As String

    ''' <summary>
    ''' Decimal keeps these amounts in exact base-10 arithmetic, without binary floating-point
    ''' rounding.
    ''' </summary>
    Private _openingValue As Decimal
    Private _closingValue As Decimal
    Private _purchaseValue As Decimal
    Private _salesValue As Decimal
    Private _adjustmentValue As Decimal
    Private _isRefreshing As Boolean
End Class
End Namespace
