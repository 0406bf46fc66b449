' Declares the designer-side half of a print preview form: its component container, child controls
' and printing components, native printing entry points, and a large block of per-document text,
' flag and cell-value fields. Dispose frees the designer container only on an explicit dispose,
' then always hands off to the base form. Nothing shown here assigns the fields, so each starts at
' its type default (Nothing, False or 0) until other code sets it.
Imports GemBox.Spreadsheet
Imports System.Runtime.InteropServices
Imports RalveTra
Imports Accounting.RecordExporter

Namespace ReportPrinting2
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class PrintPreviewForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Receives the components the designer registers; it stays Nothing when none were added, which
    ''' is why Dispose checks it before use.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Only an explicit dispose (True) touches managed components; on the finalizer path
        ' (False) they may already be finalized, so they are left alone.
        If Disposing Then
            If _components IsNot Nothing Then
                _components.Dispose()
            End If
        End If
        ' Runs whatever the flag is, so the form's own window handle and child controls are
        ' released in both paths.
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' Declared without WithEvents, so no Handles clause can bind to this tooltip's events.
    ''' </summary>
    Public _helpTips As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets Handles clauses attach, and assigning a new grid to the field moves those
    ''' handlers to the new instance.
    ''' </summary>
    Public WithEvents FlexAllegati As UC_FLEXGRID.UC_DataGridView
    Public WithEvents txtCopie As mrTextbox.mrTextbox
    Public WithEvents cmdSendEmail As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public _saveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PanelScrolling As System.Windows.Forms.Panel
    Friend WithEvents PB_Stampa As System.Windows.Forms.PictureBox
    Friend WithEvents FlexStampa As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents btnPageSetup As System.Windows.Forms.Button
    Friend WithEvents frameOption As System.Windows.Forms.Panel
    ''' <summary>
    ''' PageSetupDialog1 and PrintDialog1 act on a PrintDocument only through their Document
    ''' property, so they share page and printer settings with this document only when that property
    ''' points at it.
    ''' </summary>
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog

#Region "Alocazione API spedizione stampante"
    ''' <summary>
    ''' A Declare without Ansi/Unicode marks strings as ANSI, which matches the A-suffixed entry
    ''' point; p4 is the character count of p3 to draw.
    ''' </summary>
    Private Declare Function TextOutA Lib "gdi32" (ByVal p0 As Integer, ByVal p1 As Integer,
        ByVal p2 As Integer, ByVal p3 As String, ByVal p4 As Integer) As Integer
    Private Declare Function SetTextColor Lib "gdi32" (ByVal p0 As Integer, ByVal p1 As Integer) As Integer
    Private Declare Function SetFontSize Lib "gdi32" (ByVal p0 As Integer, ByVal p1 As Integer) As Integer
    ''' <summary>
    ''' VBByRefStr lets the function write into a pre-sized string in place; p1 carries the buffer
    ''' length in and the needed length out, and SetLastError keeps the failure code readable
    ''' through Marshal.GetLastWin32Error.
    ''' </summary>
    <DllImport("winspool.drv", EntryPoint:="GetDefaultPrinter", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Shared Function GetDefaultPrinter(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef p0 As String, ByRef p1 As Integer) As Boolean
    End Function
#End Region
#Region "Variabili Formstampa"
    ''' <summary>
    ''' A class-level Dim is Private, and its value starts at 0.
    ''' </summary>
    Dim _pageIndex As Integer

#End Region

    ''' <summary>
    ''' Declared without New, so it is Nothing until a caller assigns a list.
    ''' </summary>
    Public Annotations As List(Of QuickMastro.classTestoPDF)
#Region "Variabili Pubbliche"


    ''' <summary>
    ''' Typed As Object, so numbers and dates are held boxed and are Nothing until set.
    ''' </summary>
    Dim _cellValueA As Object
    Dim _cellValueB As Object
    Dim _cellValueC As Object
    Dim _cellValueD As Object
    Dim _cellValueE As Object
    Dim _cellValueF As Object
    ''' <summary>
    ''' Public, so callers outside the form can set these printer names before it is shown.
    ''' </summary>
    Public PrinterOne As String
    Public PrinterTwo As String
    Public PrinterThree As String
    Dim _lockedX As Integer
    Dim _columnIndex As Integer

    Public AppendSuffix As Boolean
    Public ApplyReplacements As Boolean
    Public _closeAfterPrint As Boolean
    Public ActionCode As String
    Public Category As Short
    Dim _copyCount As Integer
#End Region

    Public SearchText As String
    Public BaseAddress As String
    Public DocumentType As String
    Public Department As String

    Dim _selectedItem As String
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until it is assigned or ReDim'd.
    ''' </summary>
    Dim _columnWidths() As Double
    Dim _customerCode As String
    Dim _customerName As String
    Dim _customerAddress As String
    Dim _customerCity As String
    Dim _customerZip As String
    Dim HeaderText As String
    Dim Address As String
    Dim RecordKey As String
    Dim City As String
    Dim LeadingText As String

    Dim _noteTextTop As String
    Dim Country As String
    Dim PostalCode As String
    Dim Phone As String
    Dim _extraPhone As String
    Dim _mobile As String
    Dim Fax As String
    Dim Email As String
    Dim _itemTotal As String
    Dim _itemVatCode As String
    Dim _itemVatRate As String
    Dim _itemLabel As String
    Dim Website As String
    Dim _deliveryAddress As String
    Dim _deliveryCity As String
    Dim VatNumber As String
    Dim _deliveryCountry As String
    Dim _contactName As String
    Dim FirstSource As String
    Dim BankName As String
    Dim Notes As String
    Dim PathForCodeThree As String
    Dim _fiscalCode As String
    Dim _shipName As String
    Dim _shipAddress As String

    Dim _shipCity As String
    Dim _shipZip As String
    Dim _isTaxable As Boolean
    Dim _isExempt As Boolean
    Dim _isReverseCharge As Boolean
    Dim _isPaid As Boolean
    Dim _isCancelled2 As Boolean
    Dim _isMarked As Boolean
    ''' <summary>
    ''' As Short, the count can go no higher than 32767.
    ''' </summary>
    Dim _lineCount As Short
    Dim _memoText As String
    Dim _auxText As String
    Dim _reference As String
    Dim _referenceYear As String
    Dim Code As String
    Dim _currencyCode As String
    Dim Description As String
    Dim _logoPath As String
    Dim _auxPath As String

    Dim _useTemplate As Boolean
    Dim _useLogo As Boolean
    Dim _previewTitle As String
    Dim _previewFooter As String
    Dim _printStamp As String

    Dim _printDate As String
    Dim _printUser As String
    Dim _printMachine As String
    Dim _printSession As String
    Dim _exportFormat As String
    Dim _exportFileName As String
    Dim _exportStatus As String
    Dim _exportMessage As String
    Dim Footer As String
    Dim _searchField As String
    Dim _sortField As String
    Dim _filterField As String
    Dim _groupField As String
    Dim _totalLabel As String
    Dim _subtotalLabel As String
    Dim _taxLabel As String
    Dim _grandTotalLabel As String
    Dim _roundingText As String
    Dim _signatureName As String
    Dim _signatureRole As String
    Dim _stampText As String
    Dim _sealText As String
    Dim _dueDate As String
    Dim _issueDate As String
    Dim _orderNumber As String
    Dim _orderDate As String
    Dim _deliveryDate As String
    Dim _shippingMethod As String
    Dim _carrierName As String
    Dim _trackingCode As String
    Dim _warehouseCode As String
    Dim _warehouseName As String
    Dim _locationCode As String
    Dim _locationName As String
    Dim _departmentCode As String
    Dim _departmentName As String
    Dim _projectCode As String
    Dim _projectName As String
    Dim _costCenter As String
    Dim _accountCode As String
    Dim _accountName As String
    Dim _ledgerCode As String
    Dim _ledgerName As String
    Dim _batchNumber As String
    Dim _batchDate As String
    Dim _batchNote As String
    Dim _sourceCode As String
    Dim _nameFilter As String
    Dim _descriptionFilter As String
    Dim _extraValueA As Object
    Dim _extraValueB As Object
    Dim _extraValueC As Object

    Dim _maxRow As Integer
    Dim _maxColumn As Integer
    Dim _statusNote As String
    Dim _hasSpecialRecord As Boolean
    Dim _marginLeft As Short
    Dim _marginTop As Short
    ''' <summary>
    ''' A GemBox worksheet reference; it stays Nothing until a sheet is assigned.
    ''' </summary>
    Dim _excelSheet As ExcelWorksheet

    Dim CustomerName As String
    Dim ShipName As String
    Dim Street As String
    Dim ZipCode As String
    Dim State As String
    Dim Logo As String
    Dim Reference As String
    Dim Footnote As String

    ''' <summary>
    ''' The brackets escape the Date keyword so it can be used as a field name.
    ''' </summary>
    Dim [Date] As String
    Dim Time As String
    Dim Item1 As String
    Dim Item2 As String
    Dim Item3 As String
    Dim Item4 As String
    Dim Item5 As String
    Dim Item6 As String
    Dim Item7 As String
    Dim Item8 As String

End Class
End Namespace
