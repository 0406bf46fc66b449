Imports System.Reflection
Imports Microsoft.VisualBasic.Compatibility.VB6

Namespace BankForms
Partial Friend Class MainForm
    ' Row boxes of the "altri enti" section the designer declared only for the first row.
    Public WithEvents _altriContributo_1, _altriPosizione_1 As mrTextbox.mrTextbox
    ' Payer boxes the code fills and reads (the designer that declared them is lost).
    Public WithEvents txtCognome, txtNome, txtDataNascita, txtSesso, txtComuneNascita, txtProvNascita, txtComuneFiscale, txtProvFiscale, txtViaFiscale, txtCodIdentificativo, txtCodFiscaleErede As mrTextbox.mrTextbox

    ' Control arrays named after what the code does with them, and the boxes (_name_N) they hold:
    ' INPS sede/causale/matricola/dal/al, enti locali (IMU) columns in slip order, INAIL sede/c.c./causale,
    ' altri enti ente/sede/causale/posizione/dal/al/debito/credito.
    Private Shared ReadOnly ArrayBoxes As String(,) = {
        {"RemarkBoxes", "InpsSede"}, {"AmountBoxes", "InpsContributo"}, {"NoteBoxes", "InpsMatricola"}, {"CodeBoxes", "InpsDal"}, {"DateBoxes", "InpsAl"},
        {"HandlingBoxes", "entiCodice"}, {"SummaryBoxes", "entiRavvedimento"}, {"LedgerBoxes", "entiImmVariati"}, {"TaxBoxes", "entiAcconto"},
        {"ExportBoxes", "entiSaldo"}, {"ArchiveBoxes", "entiNumImmobili"}, {"ImportBoxes", "entiTributo"}, {"ReportBoxes", "entiRateazione"},
        {"ShippingBoxes", "entiAnno"}, {"ReceiptBoxes", "entiDebito"}, {"InvoiceBoxes", "entiCredito"},
        {"SortBoxes", "inailCodice"}, {"SearchBoxes", "inailCC"}, {"FilterBoxes", "inailCausale"},
        {"TotalBoxes", "altriEnte"}, {"StatusBoxes", "altriCodice"}, {"ValueBoxes", "altriContributo"}, {"DiscountBoxes", "altriPosizione"},
        {"TitleBoxes", "AltriDal"}, {"NameBoxes", "AltriAl"}, {"PriceBoxes", "altriDebito"}, {"QuantityBoxes", "altriCredito"}}

    ''' <summary>
    ''' The designer layout is lost: the declared controls are built and placed by FormLayoutBuilder,
    ''' then each control array gets its boxes in index order (arrays named like their boxes take them
    ''' by name, the others by ArrayBoxes).
    ''' </summary>
    Private Sub InitializeComponent()
        _components = New System.ComponentModel.Container()
        Invoicing8.FormLayoutBuilder.Build(Me)
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        For Each p As PropertyInfo In GetType(MainForm).GetProperties(flags)
            If p.PropertyType IsNot GetType(TextBoxArray) Then Continue For
            Dim boxName As String = p.Name
            For r As Integer = 0 To ArrayBoxes.GetUpperBound(0)
                If ArrayBoxes(r, 0) = p.Name Then boxName = ArrayBoxes(r, 1)
            Next
            Dim arr As New TextBoxArray(_components)
            For i As Short = 0 To 9
                Dim box As PropertyInfo = GetType(MainForm).GetProperty("_" & boxName & "_" & i, flags)
                If box IsNot Nothing Then arr.SetIndex(CType(box.GetValue(Me), TextBox), i)
            Next
            p.SetValue(Me, arr)
        Next
    End Sub

End Class
End Namespace
