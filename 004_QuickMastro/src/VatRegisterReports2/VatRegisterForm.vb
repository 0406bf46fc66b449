' Defines the designer half of a report form. Dispose releases the component container before the
' base form cleans up. The fields declare the buttons, check boxes, combo box, option buttons and
' mrTextbox inputs the form shows, along with per-run state such as page counters, period values,
' subtotals and totals. Three gdi32 functions are declared for drawing text directly.
Imports Accounting.RecordExporter
Imports System.ComponentModel

Namespace VatRegisterReports2
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Friend Class VatRegisterForm
        Inherits System.Windows.Forms.Form

        'Form overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
            ' Managed components are released only on an explicit Dispose call, not on the
            ' finalizer path where Disposing is False.
            If Disposing Then
                ' The container can be Nothing, so it is checked before disposal.
                If Not _components Is Nothing Then
                    _components.Dispose()
                End If
            End If
            ' The base call runs on both paths so the Form still frees its own window resources.
            MyBase.Dispose(Disposing)
        End Sub

        'Required by the Windows Form Designer
        Private _components As System.ComponentModel.IContainer

        Public _toolTip As System.Windows.Forms.ToolTip
        Public WithEvents cmdPrint As System.Windows.Forms.Button
        Public WithEvents cmdXLS As System.Windows.Forms.Button
        Public WithEvents Frame2 As System.Windows.Forms.GroupBox
        Public WithEvents cmdApplica As System.Windows.Forms.Button
        Public WithEvents chkTuttiRegistri As System.Windows.Forms.CheckBox
        Public WithEvents chkEsclude As System.Windows.Forms.CheckBox
        Public WithEvents cmbGruppo As System.Windows.Forms.ComboBox
        ''' <summary>
        ''' The four _OptRegNum buttons are separate fields distinguished by suffix 0 to 3 rather
        ''' than an array, so code must refer to each one by name.
        ''' </summary>
        Public WithEvents _OptRegNum_3 As System.Windows.Forms.RadioButton
        Public WithEvents _OptRegNum_2 As System.Windows.Forms.RadioButton
        Public WithEvents _OptRegNum_1 As System.Windows.Forms.RadioButton
        Public WithEvents _OptRegNum_0 As System.Windows.Forms.RadioButton
        Public WithEvents mskData2 As mrTextbox.mrTextbox
        Public WithEvents mskData1 As mrTextbox.mrTextbox
        Public WithEvents txtCodArticolo As mrTextbox.mrTextbox
        Public WithEvents txtDeskArticolo As mrTextbox.mrTextbox
        Public WithEvents txtCliente As mrTextbox.mrTextbox
        Public WithEvents mskDeskConto As mrTextbox.mrTextbox
        Public _saveDialog As System.Windows.Forms.SaveFileDialog

        Private _pageIndex As Short
        Public _printYear As Short
        Public _userData As Object
        Public _reportTitle As String
        Public _pageCount As Integer
        Public _columnCount As Short
        Public _isPrinting As Boolean
        Public _fileName As String
        Public _companyCode As String
        Private _registerType As Short
        Private _periodMonth As Short
        Private _periodYear As Short
        ''' <summary>
        ''' _subtotals is declared without bounds, so it stays Nothing until code sizes it with
        ''' ReDim.
        ''' </summary>
        Private _subtotals() As Double
        ''' <summary>
        ''' All five fields are typed Object, so they start as Nothing and are used late-bound.
        ''' </summary>
        Private _startDate, _endDate, _filterValue, _sourceRow, _grossSum As Object
        Private _netTotal, _totalTax As Double
        Private _isExcluded As Boolean
        ''' <summary>
        ''' With String parameters, Declare marshals the text as ANSI, and the last argument gives
        ''' the number of characters to draw.
        ''' </summary>
        Private Declare Function TextOut Lib "gdi32" Alias "TextOutA" (ByVal p0 As Integer, ByVal p1 As Integer, ByVal p2 As Integer, ByVal p3 As String, ByVal p4 As Integer) As Integer
        Private Declare Function SetTextColor Lib "gdi32" Alias "SetTextColor" (ByVal p0 As Integer, ByVal p1 As Integer) As Integer
        Private Declare Function SetFontSize Lib "gdi32" Alias "SetFontSize" (ByVal p0 As Integer, ByVal p1 As Integer) As Integer
    End Class
End Namespace
