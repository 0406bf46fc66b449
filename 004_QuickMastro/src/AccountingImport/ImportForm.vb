' Designer-side part of an import form that releases its designer-created components on disposal,
' exposes a tooltip, an open-file dialog and three input controls, and declares form-level fields
' for totals, labels, paths and counts, which start at their type defaults.
Namespace AccountingImport
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class ImportForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Components are released only on an explicit Dispose call; during finalization other
        ' managed objects may already be gone.
        If Disposing Then
            ' The container may never have been created, so the check avoids a null reference.
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' The base call runs in both cases so the Form releases its own resources.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Public HintToolTip As ToolTip

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls, and reassigning a field moves
    ''' those handlers to the new instance.
    ''' </summary>
    Public WithEvents txtCodIVADefault As TextBox
    Public WithEvents chkMultiLine As CheckBox
    Public WithEvents txtDeskDefault As TextBox
    Public OpenSourceDialog As OpenFileDialog

    Dim _netTotal As Decimal
    Dim _grossTotal As Decimal
    Dim _sourceFileName As String, ReferenceCode As String
    Dim StartDate As String, SecondLabel As String, FirstLabel As String, ThirdLabel As String
    Dim FourthLabel As String
    Dim SecondAmount As Decimal, FirstAmount As Decimal, ThirdAmount As Decimal, FourthAmount As Decimal
    Dim ShortCode As String, _headerText As String, _payeeName As String, _auxiliaryText As String, _accountDescription As String
    Dim Sequence As Short
    Dim _supplierName As String, _libraryPath As String, _indexFile As String, _invoiceDate As String, Description As String
    Dim RecordKey As String
    Dim _reference As String
    Dim _logText As String
    Dim _exportedBatches As Integer
    Dim _lastStatus As String
    Dim _matchColumn As Short
    Dim _importTotal As Decimal, _balanceTotal As Decimal
    Dim _filterByCode As Boolean
    Dim _exportPath As String, _selectedFileExtension As String
    ''' <summary>
    ''' Stays Nothing until dimensioned, so indexing it first throws.
    ''' </summary>
    Dim _lookupTable(,) As String
    Dim _flexHeaderItems As List(Of Ledger.Numbering.DocumentNumbering.NumberingKey)
    Dim _sourceComboList As String, _altComboList As String, _mainComboList As String, _periodStart As String, _periodEnd As String
    Dim _currency As String, _notes As String, _customerCode As String
    Dim _checksum As String, _lastImportFile As String
    Dim _resultNote As String, _operatorName As String
    Dim _errorCount As Integer
End Class
End Namespace
