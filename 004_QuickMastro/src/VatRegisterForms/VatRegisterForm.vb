' Declares the controls and state fields of a Windows Forms dialog that offers XLS and PDF export
' buttons, date-option radio buttons, filter check boxes and a save-file dialog, and disposes its
' component container when the form is closed.
#Disable Warning BC41999

Imports Accounting.RecordExporter

Namespace VatRegisterForms
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class VatRegisterForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' The container is released only when Disposing is True, meaning Dispose was called
        ' explicitly rather than from a finalizer.
        If Disposing Then
            If Not _components Is Nothing Then
                _components.Dispose()
            End If
        End If
        ' Base disposal runs in every case, even when no container was ever created.
        MyBase.Dispose(Disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' HelpToolTip and SaveOutputDialog lack WithEvents, so no Handles clause can bind to their
    ''' events.
    ''' </summary>
    Public HelpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents ExportXlsButton As System.Windows.Forms.Button
    Public WithEvents ExportPdfButton As System.Windows.Forms.Button
    Public WithEvents cmdAnnulla As System.Windows.Forms.Button
    Public WithEvents cmdGenera As System.Windows.Forms.Button
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents CheckAll As System.Windows.Forms.CheckBox
    Public WithEvents cmdCancella As System.Windows.Forms.Button
    Public WithEvents cmdAddOrdine As System.Windows.Forms.Button
    Public SaveOutputDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents OptDataContratto As System.Windows.Forms.RadioButton
    Public WithEvents OptDataIni As System.Windows.Forms.RadioButton
    Public WithEvents OptDataEnd As System.Windows.Forms.RadioButton
    Public WithEvents FrameDate As System.Windows.Forms.Panel
    Public WithEvents cmbRicorrenza As System.Windows.Forms.ComboBox
    Public WithEvents chkSoloRinnovoTacito As System.Windows.Forms.CheckBox
    Public WithEvents chkNonConvertiti As System.Windows.Forms.CheckBox
    Public WithEvents chkTuttiRegistri As System.Windows.Forms.CheckBox

    Public PageIndex As Short
    ''' <summary>
    ''' With no As clause, this field is typed Object, as are the four untyped private fields below.
    ''' </summary>
    Public SelectedTag
    Public ExportDate As String

    Public RegisterType As Short
    Public IsPrinted As Boolean
    ''' <summary>
    ''' The period bounds are kept as strings, not Date values, so callers must parse them before
    ''' comparing.
    ''' </summary>
    Public StartDate As String
    Public EndDate As String

    Private _fromYearCode As Short
    Private _toYearCode As Short
    Private PeriodLength As Short
    Private _selectedItem
    Private _defaultValue
    Private _lastValue
    Private _pendingValue
    Private _totalAmount As Double
    Private _isBusy As Boolean

End Class
End Namespace
#Enable Warning BC41999
