' Names this form uses whose declarations were lost: message texts and the registry's order tag and
' fields (the string-table keys frm_ETS_Cariche and frm_ETS_ImportazioneAna use for the same ones), and
' the event colours (Colore stores the index into ETS_COLORS).
Imports Resources2

Namespace QuickMastro
Partial Public Class frm_ETS_Istruttori
    Private Const C_ATTENZIONE_CAMPI_OBBLIGATORI_MANCANTI As String = "Campo obbligatorio mancante:"
    Private ReadOnly C_TITOLO_MSGBOX As String = StringTable.GetString2(1720)
    Private ReadOnly C_MSG_FINE_PRIMA_DI_INIZIO As String = StringTable.GetString2(807560)
    Private ReadOnly C_MSG_CODFISCALE_CONFERMA As String = StringTable.GetString2(801458)
    Private ReadOnly C_TAG_CODICE As String = StringTable.GetString2(30350)
    Private ReadOnly C_CAMPO_CODFISCALE As String = StringTable.GetString2(772846)
    Private ReadOnly C_CAMPO_COGNOME As String = StringTable.GetString2(460622)
    Private ReadOnly C_CAMPO_NOME As String = StringTable.GetString2(460640)
    Private ReadOnly C_TITOLO_OMONIMI As String = StringTable.GetString2(801508)
    ''' <summary>Row colours of the events grid, by the index stored in Colore (cmbEventColor's index).</summary>
    Private Shared ReadOnly ETS_COLORS As String() = {"White", "LightYellow", "LightGreen", "LightBlue", "LightPink", "Orange", "LightGray", "Khaki"}
    Public Sub New()
        InitializeComponent()
        cmbEventColor.Items.AddRange(ETS_COLORS)
        AddHandler cmbEventColor.DrawItem, AddressOf cmbEventColor_DrawItem
        AddHandler chkEventoSettimanale.CheckedChanged, AddressOf ToggleWeekdayPanel
        AddHandler btnSalvaEvento.MouseClick, AddressOf SaveEvent
        AddHandler gridEventi.CellContentClick, AddressOf GridEventi_CellContentClick
        AddHandler btnStampa.MouseClick, AddressOf GridLista_MouseClick
        AddHandler DTP_EventoOra_INI.ValueChanged, AddressOf DTP_EventoOra_INI_ValueChanged
        AddHandler MouseDoubleClick, AddressOf Form_MouseDoubleClick
        AddHandler KeyPress, AddressOf Form_KeyPress
        KeyPreview = True
        pubIsNewRecord = True
        pubCodAna = ""
    End Sub

End Class
End Namespace
