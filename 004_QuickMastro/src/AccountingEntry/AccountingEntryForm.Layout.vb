Namespace AccountingEntry
Partial Friend Class AccountingEntryForm
    ''' <summary>The designer layout is lost; the declared controls are built and placed by FormLayoutBuilder.</summary>
    Private Sub InitializeComponent()
        Invoicing8.FormLayoutBuilder.Build(Me)
    End Sub
End Class
End Namespace
