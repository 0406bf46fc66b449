' Walks every record of a table opened from a path looked up in the string table, reads a fixed
' set of named fields, and passes most of them through decimal-text normalization. When the first
' field starts with a marker character, that field is rewritten in place as a prefix followed by
' its own second character. The table must be opened before any sx_ call and moved to the top
' before the loop. Each pass must advance one record, and the table is closed at the end.
Imports System.Data.OleDb
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports Resources2

Namespace LegacyRecordTools
Module RecordProcessor

    Public Sub ProcessRecords()

        Global.Data.BatchRunner.OpenSecondaryTablePathTable(StringTable.GetString2(70), True)
        Dim RecDati, ContatoreImballi As String
        Dim ContRecDati, CaricoLicId, CaricoData, CaricoDataScadenza As Object
        Dim CaricoArtCodice, CaricoArtDescrizione As Object
        Dim CaricoLot1, CaricoLot2, CaricoLot3, CaricoLot4 As Object
        Dim CaricoLot1Qta, CaricoLot2Qta, CaricoLot3Qta, CaricoLot4Qta As Object
        Dim CaricoLot1Ubicazione, CaricoLot2Ubicazione, CaricoLot3Ubicazione, CaricoLot4Ubicazione As Object
        Dim CaricoCliCodice, CaricoCliCodFis, CaricoCliPIva As Object
        Dim picCount, NumRecords, NumRecords2, NumRecords4 As Integer

        ' The record count is taken before positioning; the half and quarter counts below are
        ' floored by Int, so 7 records give 3 and 1.
        NumRecords = sx_RecCount()

        sx_GoTop()
        picCount = 1
        NumRecords2 = Int(NumRecords / 2)
        NumRecords4 = Int(NumRecords / 4)
        ' sx_Eof returns zero while a current record exists; only the sx_Skip at the end of each
        ' pass moves toward the end, so without it the loop would never finish.
        Do While sx_Eof() = 0
            ContRecDati = sx_GetString(StringTable.GetString2(463048))
            CaricoLicId = sx_GetString(StringTable.GetString2(463058))
            CaricoData = sx_GetString(StringTable.GetString2(463068))
            CaricoDataScadenza = sx_GetString(StringTable.GetString2(463078))
            CaricoArtCodice = sx_GetString(StringTable.GetString2(463088))
            CaricoArtDescrizione = sx_GetString(StringTable.GetString2(463098))
            RecDati = sx_GetString(StringTable.GetString2(463108))
            CaricoLot1 = Formatting.AmountFormatter.NormalizeDecimalText(RecDati)
            RecDati = sx_GetString(StringTable.GetString2(463118))
            CaricoLot2 = Formatting.AmountFormatter.NormalizeDecimalText(RecDati)
            RecDati = sx_GetString(StringTable.GetString2(463128))
            CaricoLot3 = Formatting.AmountFormatter.NormalizeDecimalText(RecDati)
            RecDati = sx_GetString(StringTable.GetString2(463138))
            CaricoLot4 = Formatting.AmountFormatter.NormalizeDecimalText(RecDati)
            RecDati = sx_GetString(StringTable.GetString2(463148))
            CaricoLot1Qta = Formatting.AmountFormatter.NormalizeDecimalText(RecDati)
            RecDati = sx_GetString(StringTable.GetString2(463160))
            CaricoLot2Qta = Formatting.AmountFormatter.NormalizeDecimalText(RecDati)
            RecDati = sx_GetString(StringTable.GetString2(463172))
            CaricoLot3Qta = Formatting.AmountFormatter.NormalizeDecimalText(RecDati)
            RecDati = sx_GetString(StringTable.GetString2(463184))
            CaricoLot4Qta = Formatting.AmountFormatter.NormalizeDecimalText(RecDati)
            RecDati = sx_GetString(StringTable.GetString2(463196))
            CaricoLot1Ubicazione = Formatting.AmountFormatter.NormalizeDecimalText(RecDati)
            RecDati = sx_GetString(StringTable.GetString2(463208))
            CaricoLot2Ubicazione = Formatting.AmountFormatter.NormalizeDecimalText(RecDati)
            RecDati = sx_GetString(StringTable.GetString2(593296))
            CaricoLot3Ubicazione = Formatting.AmountFormatter.NormalizeDecimalText(RecDati)
            ' Unlike the fields around it, this location and the fiscal code below are kept
            ' exactly as read, without normalization.
            CaricoLot4Ubicazione = sx_GetString(StringTable.GetString2(593308))
            RecDati = sx_GetString(StringTable.GetString2(593320))
            CaricoCliCodice = Formatting.AmountFormatter.NormalizeDecimalText(RecDati)
            CaricoCliCodFis = sx_GetString(StringTable.GetString2(593332))
            RecDati = sx_GetString(StringTable.GetString2(593344))
            CaricoCliPIva = Formatting.AmountFormatter.NormalizeDecimalText(RecDati)
            If Mid(ContRecDati, 1, 1) = StringTable.GetString2(16796) Then
                ' The field is read again just before rewriting, so the new value is built from
                ' the text currently stored.
                ContRecDati = sx_GetString(StringTable.GetString2(463048))
                ' Only the second character survives: a field "A5B" becomes the string-table
                ' prefix followed by "5".
                ContatoreImballi = StringTable.GetString2(480) & Mid(ContRecDati, 2, 1)
                ' The new value goes through ToDefaultBytes, so it is written in the platform
                ' default encoding.
                sx_Replace(StringTable.GetString2(463048), 1024, ToDefaultBytes(ContatoreImballi))
            End If
            sx_Skip(1)
            picCount = picCount + 1
        Loop
        ' Closing after the loop releases the table opened at the start of the method.
        sx_Close()
    End Sub

End Module
End Namespace
