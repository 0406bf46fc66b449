Namespace AccountingEntry
Partial Friend Class AccountingEntryForm
    Inherits System.Windows.Forms.Form

    Public WithEvents cmdAllinea As System.Windows.Forms.Button
    Public WithEvents _txtDeskAgg_0 As mrTextbox.mrTextbox
    Public WithEvents _txtDareAvere_0 As mrTextbox.mrTextbox
    Public WithEvents _txtImporto_0 As mrTextbox.mrTextbox
    Public WithEvents _txtDescrizione_0 As mrTextbox.mrTextbox
    Public WithEvents _txtCodice_0 As mrTextbox.mrTextbox
    Public WithEvents _txtCodice_1 As mrTextbox.mrTextbox
    Public WithEvents _txtCodice_2 As mrTextbox.mrTextbox
    Public WithEvents _txtCodice_3 As mrTextbox.mrTextbox
    Public WithEvents _txtCodice_4 As mrTextbox.mrTextbox
    Public WithEvents _txtCodice_5 As mrTextbox.mrTextbox
    Public WithEvents _txtCodice_6 As mrTextbox.mrTextbox
    Public WithEvents _txtCodice_7 As mrTextbox.mrTextbox
    Public WithEvents _txtCodice_8 As mrTextbox.mrTextbox
    Public WithEvents _txtDescrizione_1 As mrTextbox.mrTextbox
    Public WithEvents _txtDescrizione_2 As mrTextbox.mrTextbox
    Public WithEvents _txtDescrizione_3 As mrTextbox.mrTextbox
    Public WithEvents _txtDescrizione_4 As mrTextbox.mrTextbox
    Public WithEvents _txtDescrizione_5 As mrTextbox.mrTextbox
    Public WithEvents _txtDescrizione_6 As mrTextbox.mrTextbox
    Public WithEvents _txtDescrizione_7 As mrTextbox.mrTextbox
    Public WithEvents _txtDescrizione_8 As mrTextbox.mrTextbox
    Public WithEvents _txtImporto_1 As mrTextbox.mrTextbox
    Public WithEvents _txtImporto_2 As mrTextbox.mrTextbox
    Public WithEvents _txtImporto_3 As mrTextbox.mrTextbox
    Public WithEvents _txtImporto_4 As mrTextbox.mrTextbox
    Public WithEvents _txtImporto_5 As mrTextbox.mrTextbox
    Public WithEvents _txtImporto_6 As mrTextbox.mrTextbox
    Public WithEvents _txtImporto_7 As mrTextbox.mrTextbox
    Public WithEvents _txtImporto_8 As mrTextbox.mrTextbox
    Public WithEvents _txtDareAvere_1 As mrTextbox.mrTextbox
    Public WithEvents _txtDareAvere_2 As mrTextbox.mrTextbox
    Public WithEvents _txtDareAvere_3 As mrTextbox.mrTextbox
    Public WithEvents _txtDareAvere_4 As mrTextbox.mrTextbox
    Public WithEvents _txtDareAvere_5 As mrTextbox.mrTextbox
    Public WithEvents _txtDareAvere_6 As mrTextbox.mrTextbox
    Public WithEvents _txtDareAvere_7 As mrTextbox.mrTextbox
    Public WithEvents _txtDareAvere_8 As mrTextbox.mrTextbox
    Public WithEvents _txtDeskAgg_1 As mrTextbox.mrTextbox
End Class
End Namespace
