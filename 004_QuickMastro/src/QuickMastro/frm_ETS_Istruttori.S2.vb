' Names this form uses whose declarations were lost: message texts and the registry's order tag and
' fields (the string-table keys frm_ETS_Cariche and frm_ETS_ImportazioneAna use for the same ones), and
' the event colours (Colore stores the index into ETS_COLORS).
Imports Resources2

Namespace QuickMastro
Partial Public Class frm_ETS_Istruttori
    Private Const C_ATTENZIONE_CAMPI_OBBLIGATORI_MANCANTI As String = "Campo obbligatorio mancante:"
    Private ReadOnly C_TITOLO_MSGBOX As String = StringTable.GetString2(1720)
    Private ReadOnly Txt_150cec4880bf4370a2c8748c2cc40adc As String = StringTable.GetString2(807560)
    Private ReadOnly Txt_ddefe0f4f7d64d90afd6cd22bfe12fcb As String = StringTable.GetString2(801458)
    Private ReadOnly Txt_5d35d077d55d4fa8ab709df321676455 As String = StringTable.GetString2(30350)
    Private ReadOnly Txt_a466dc5346c2431781ca3a36b0582175 As String = StringTable.GetString2(772846)
    Private ReadOnly Txt_3252fc0969ac45a499bccefb5eeac4cd As String = StringTable.GetString2(460622)
    Private ReadOnly Txt_0901c8851ee2491e811e471380def7d0 As String = StringTable.GetString2(460640)
    Private ReadOnly Txt_08a7764893d643a8a4aa6bf7b9d05128 As String = StringTable.GetString2(801508)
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
