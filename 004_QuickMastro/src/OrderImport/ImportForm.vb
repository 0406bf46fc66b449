' Partial Windows Forms class that releases its designer component container on disposal and
' declares the controls, the per-import working state and two native calls used by the rest of the
' form. The fields hold client, product, order and total values between steps, and the native
' declarations download a URL to a local file and remove that URL's cached copy.
Namespace OrderImport
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImportForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Only an explicit Dispose(True) releases the component container; on the finalizer path
        ' managed objects are left untouched.
        If Disposing Then
            ' The container stays Nothing when the designer created no components, so this check
            ' prevents a null reference.
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' The base call runs on both paths so the Form still frees its window handle and its own
        ' resources.
        MyBase.Dispose(Disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' ToolTip1 lacks WithEvents, so no Handles clause can bind its events, unlike the controls
    ''' below.
    ''' </summary>
    Public ToolTip1 As ToolTip
    Public WithEvents chkAllClienti As CheckBox
    Public WithEvents Frame11 As GroupBox
    Public WithEvents Command1 As Button
    Public WithEvents chkForzaAggProdotti As CheckBox
    Public WithEvents txtCodIVADefault As mrTextbox.mrTextbox
    Public WithEvents txtDeskDefault As mrTextbox.mrTextbox

    Private BaseOffset As Integer
    Private FirstDataColumn As Integer
    Private PredefinedMastro As String
    ''' <summary>
    ''' Fields typed Object accept any value, so code reading them is late bound.
    ''' </summary>
    Private _lastOrderId As Object
    Private ItemNote As String
    Private ClientCodeColumn As Integer
    Private DefaultUnit As String
    Private _zipPassword As String
    Private PendingValue As Object
    Private ClientCode As Object
    Private ImportStatus As Object
    Private OrderNumberText As Object
    Private ClientKey As String
    Private _currentIndex As Integer
    Private LastOrderMark As Object
    Private ProductLabel As String
    Private LineCount As Integer
    Private ProgressStep As Integer
    Private _exportPath As String
    Private _totalRecords As Integer
    Private _serverHost As String
    Private ClientCity As String
    Private ClientName As String
    Private OrderProductCode As String
    ''' <summary>
    ''' The Decimal totals start at zero when the form is created and keep their values across calls
    ''' until code resets them.
    ''' </summary>
    Private RateSum As Decimal
    Private GrandTotal As Decimal
    Private PositiveTotal As Decimal
    Private NegativeTotal As Decimal
    Private _workingValue As Double
    Private _stepCounter As Short
    Private _partialAmount As Decimal
    Private _balanceAmount As Decimal
    Private _totalAmount As Decimal
    Private _elapsedSeconds As Double
    Private _clientCode As String
    Private _productCode As String
    Private _categoryName As String
    Private _descriptionText As String
    Private _barcodeText As String
    Private _netPrice As Decimal
    Private _grossPrice As Decimal
    Private _stockQuantity As Decimal
    Private OrderField3 As String
    Private OrderField7 As String
    Private OrderFieldValue As String
    Private OrderField4 As String
    Private OrderField5 As String
    Private OrderField6 As String
    Private OrderCodeText As String
    Private OrderNumberKey As String
    Private BaseAmount As Decimal
    Private ExtraAmount As Decimal
    Private _orderNumber As String
    Private ClientPhone As String
    Private ClientAddress As String
    Private ClientZip As String
    Private ClientRegion As String
    Private ClientEmail As String
    ''' <summary>
    ''' Friend limits access to this assembly, unlike the Public controls above.
    ''' </summary>
    Friend WithEvents prvCloseButton As Button
    Private _webBrowserForm As QuickMastro.frm_ShowWebBrowser

    ''' <summary>
    ''' Ansi marshals the strings to match the A entry point; the function returns an HRESULT, where
    ''' 0 means the download succeeded.
    ''' </summary>
    Private Declare Ansi Function DownloadUrlToFile Lib "urlmon" Alias "URLDownloadToFileA" (ByVal caller As Integer, ByVal url As String, ByVal fileName As String, ByVal reserved As Integer, ByVal callback As Integer) As Integer
    ''' <summary>
    ''' Returns nonzero when the cache entry was removed and zero when it was not.
    ''' </summary>
    Private Declare Ansi Function DeleteUrlCacheEntry Lib "wininet.dll" Alias "DeleteUrlCacheEntryA" (ByVal url As String) As Integer
End Class
End Namespace
