Namespace DocumentLayout
Partial Class PrintLayoutForm
    ' Names this form reads that the first commit declares nowhere, at the values its twin screen
    ' (LayoutEditor.DocumentTemplateForm) uses in the same places: message title, line break,
    ' the dialog's fallback folder, and the layout table's tag, seek suffix and field names.
    Private ReadOnly STR_ATTENZIONE As String = Resources2.StringTable.GetString2(1720)
    Private Const NL As String = vbCrLf, sDRAIZE As String = "c:"
    Private Class bseGen
        Public Const DB_AZI_tmp As String = ""
        Public Shared ReadOnly STRAZ020_FATTURA_TITLE As String = Resources2.StringTable.GetString2(50556),
            ORD_COD As String = Resources2.StringTable.GetString2(30080), CHR0 As String = Resources2.StringTable.GetString2(67118),
            CD_AZI_ As String = Resources2.StringTable.GetString2(173900), PROGR______ As String = Resources2.StringTable.GetString2(172992),
            RAG_SOC__1_ As String = Resources2.StringTable.GetString2(173004), SOTTO_DITTA As String = Resources2.StringTable.GetString2(173014),
            LOCALITA_ As String = Resources2.StringTable.GetString2(173024), PROVINCIA As String = Resources2.StringTable.GetString2(173034),
            INT_VIAG__ As String = Resources2.StringTable.GetString2(173154), STATUS As String = Resources2.StringTable.GetString2(173110),
            CD_FISCALE As String = Resources2.StringTable.GetString2(173050), FILLER___6 As String = Resources2.StringTable.GetString2(173094)
    End Class
End Class
End Namespace
