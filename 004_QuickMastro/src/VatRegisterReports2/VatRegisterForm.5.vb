' Fills an amount field in an extra-column report table. For each record in that table, it runs a
' query keyed on the record's account value and walks the result from the last row back. It writes
' the first non-zero amount found in a matching fixed-width slot back into the record. Reads and
' writes go through Apollo work areas, so every step first selects the area it uses. The routine
' does nothing unless the report table opens, and it closes all areas at the end.
Imports Newtonsoft.Json
Imports RestSharp.Extensions
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar

Imports UC_FLEXGRID

Namespace VatRegisterReports2
Partial Friend Class VatRegisterForm
    Inherits System.Windows.Forms.Form

''' <summary>
''' The result is the field written on each report record; a record whose query yields no matching
''' non-zero slot is left unchanged.
''' </summary>
Public Sub UpdateAmounts()

  If Data.BatchRunner.OpenReportExtraColumnAFTable(Resources2.StringTable.GetString2(70), True) Then


    Dim ctrlno As String
    Dim ctrlnoTM As String
    Dim CentroCosto As String
    Dim Conto As String
    Dim Importo As Decimal
    Dim lineN As Integer
    Dim VCodCliente As String
    Dim ValoreRiga(15) As String
    Dim cicla As Integer
    Dim riga As String
    Dim trovariga As Boolean

    Dim query As String
    Dim ris As Integer
    Dim reccount As Integer

    query = Resources2.StringTable.GetString2(116552)

    ris = Apollo.ApolloAPI.sx_Query(query)
    ' Only this count decides whether the per-record loop runs; an empty first query skips
    ' straight to closing the areas.
    reccount = Apollo.ApolloAPI.sx_QueryRecCount
    Data.BatchRunner.ApplyFilter("", True)

    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30080)))
    Apollo.ApolloAPI.sx_GoTop()

    'verifica se ci sono Clienti da selezionare 
    If Apollo.ApolloAPI.sx_Eof = 0 And reccount > 0 Then
      Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
      Apollo.ApolloAPI.sx_GoTop()
      ' The loop ends only at end of file on the report area, which is reselected at the top
      ' because the inner scan leaves the query cursor current.
      Do While True
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
        If Apollo.ApolloAPI.sx_Eof <> 0 Then
          Exit Do
        End If

        Dim contovar As String
        ' The account value is spliced into every query clause and is also the prefix a slot must
        ' start with to be considered.
        contovar = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31266))

        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ScanCursorOne)

        query = Resources2.StringTable.GetString2(116600)
        ' Fifteen clauses are appended, each led by the same joining text and the account value,
        ' matching in count the fifteen slot fields read below.
        query = query + Resources2.StringTable.GetString2(116656) + contovar + Resources2.StringTable.GetString2(116670)

        query = query + Resources2.StringTable.GetString2(116656) + contovar + Resources2.StringTable.GetString2(116730)

        query = query + Resources2.StringTable.GetString2(116656) + contovar + Resources2.StringTable.GetString2(116790)

        query = query + Resources2.StringTable.GetString2(116656) + contovar + Resources2.StringTable.GetString2(116850)
        query = query + Resources2.StringTable.GetString2(116656) + contovar + Resources2.StringTable.GetString2(116910)
        query = query + Resources2.StringTable.GetString2(116656) + contovar + Resources2.StringTable.GetString2(116970)
        query = query + Resources2.StringTable.GetString2(116656) + contovar + Resources2.StringTable.GetString2(117030)
        query = query + Resources2.StringTable.GetString2(116656) + contovar + Resources2.StringTable.GetString2(117090)
        query = query + Resources2.StringTable.GetString2(116656) + contovar + Resources2.StringTable.GetString2(117150)
        query = query + Resources2.StringTable.GetString2(116656) + contovar + Resources2.StringTable.GetString2(117210)
        query = query + Resources2.StringTable.GetString2(116656) + contovar + Resources2.StringTable.GetString2(117270)
        query = query + Resources2.StringTable.GetString2(116656) + contovar + Resources2.StringTable.GetString2(117330)
        query = query + Resources2.StringTable.GetString2(116656) + contovar + Resources2.StringTable.GetString2(117390)
        query = query + Resources2.StringTable.GetString2(116656) + contovar + Resources2.StringTable.GetString2(117450)
        query = query + Resources2.StringTable.GetString2(116656) + contovar + Resources2.StringTable.GetString2(117510)

        ris = Apollo.ApolloAPI.sx_Query(query)
        reccount = Apollo.ApolloAPI.sx_QueryRecCount
        If reccount > 0 Then
          ' Scanning runs from the last row backwards, so the row nearest the end of the result
          ' wins; hitting Bof or Eof ends the scan with no write.
          Apollo.ApolloAPI.sx_GoBottom()
          trovariga = False
          Do While True
            If Apollo.ApolloAPI.sx_Bof <> 0 Then Exit Do
            If Apollo.ApolloAPI.sx_Eof <> 0 Then Exit Do
            ValoreRiga(1) = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(117562))
            ValoreRiga(2) = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(117578))
            ValoreRiga(3) = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(117594))
            ValoreRiga(4) = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(117610))
            ValoreRiga(5) = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(117626))
            ValoreRiga(6) = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(117642))
            ValoreRiga(7) = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(117658))
            ValoreRiga(8) = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(117674))
            ValoreRiga(9) = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(117690))
            ValoreRiga(10) = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(117706))
            ValoreRiga(11) = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(117722))
            ValoreRiga(12) = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(117738))
            ValoreRiga(13) = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(117754))
            ValoreRiga(14) = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(117770))
            ValoreRiga(15) = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(117786))
            riga = Resources2.StringTable.GetString2(1580)

            ' Slots are tested in order 1 to 15. The first slot that starts with the account
            ' value, has trimmed characters 1–13 different from the reference string, and holds a
            ' non-zero amount is written, and it stops both loops.
            For cicla = 1 To 15
              If ValoreRiga(cicla).StartsWith(contovar) = True Then
                riga = ValoreRiga(cicla)
                If Trim(Mid(riga, 1, 13)) <> Trim(Resources2.StringTable.GetString2(30530)) Then
                  lineN = Apollo.ApolloAPI.sx_RecNo()
                  CentroCosto = Trim(Mid(riga, 1, 13))
                  ' Mid is 1-based, so the amount is characters 121–136. For example, '    125.50'
                  ' there gives Importo 125.5 and a write, while blank or non-numeric text gives
                  ' Val 0 and the slot is skipped.
                  ctrlno = Val(Trim(Mid(riga, 84, 16)))
                  ctrlnoTM = Trim(Mid(riga, 100, 10))
                  VCodCliente = System.Math.Round(Val(Mid(riga, 161, 7)), 2)
                  Conto = Trim(Mid(riga, 115, 5))
                  Importo = Val(Mid(riga, 121, 16))
                  If Importo <> 0 Then
                    ' Reselecting the report area makes the put land on the report record being
                    ' processed rather than on the query row.
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(117802), Importo)
                    trovariga = True
                    Exit For
                  End If
                End If
              End If
            Next
            If trovariga = True Then Exit Do
            ' Steps one row back; after a write, trovariga is True and the Exit Do above has
            ' already ended this record's scan.
            Apollo.ApolloAPI.sx_Skip(-1)
          Loop
        End If

        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
        ' Advances the report area, which was reselected just above because the query cursor was
        ' current.
        Apollo.ApolloAPI.sx_Skip(1)
      Loop
    End If
    ' Runs only when the report table opened and closes every area, including the query cursors.
    Apollo.ApolloAPI.sx_CloseAll()
  End If



End Sub

End Class
End Namespace
