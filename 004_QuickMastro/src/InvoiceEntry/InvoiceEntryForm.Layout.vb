Namespace InvoiceEntry
Partial Friend Class InvoiceEntryForm
    ''' <summary>The designer layout is lost; the declared controls are built and placed by FormLayoutBuilder.</summary>
    Private Sub InitializeComponent()
        _components = New System.ComponentModel.Container()
        Invoicing8.FormLayoutBuilder.Build(Me)
    End Sub

    ''' <summary>Document-type number of the sales side (VAT counters 21-24): read back from the sales
    ''' record on load, else four after the purchase side's RateCount (counters 17-20).</summary>
    Private Property SalesRateCount As Integer
        Get
            Return If(_salesRateCount = 0, RateCount + 4, _salesRateCount)
        End Get
        Set(value As Integer)
            _salesRateCount = value
        End Set
    End Property
    Private _salesRateCount As Integer

End Class
End Namespace
