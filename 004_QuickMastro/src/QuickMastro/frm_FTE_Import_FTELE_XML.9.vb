' Checks each grid row whose first column contains "NewRow" by counting how many lines it would
' need: distinct non-empty pipe-separated destination codes, positive buyer-order references, and
' one more for the header when any reference exists. Rows over nine lines get a message in a
' results dialog, which is shown only if errors exist; the function then returns False.
Imports UC_FLEXGRID

Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits Form

#Region "Controlli Dati Import FT"
    Private Function ValidateImportRows() As Boolean
        Dim DB1 As UC_DataGridView = Me.DGWLista
        Dim myDlgMesg As New GridResultsDialog.ResultsForm
        myDlgMesg.ConfigureGrid(0, 0, 1500)
        myDlgMesg.Text = "Errori trovati nell'anagrafica Cliente: modificare i relativi dati in Quickmastro"
        Dim N_Err As Integer = 0
        Dim I_Row As Integer
        For I_Row = 0 To DB1.RowCount - 1      'Leggo tutte le righe
            Dim I As Integer = 0
            Dim I_RowNum As Integer = 0
            Dim O As String = DB1.TextMatrix(I_Row, 0)
            ' Rows without "NewRow" in column 0 are skipped and never counted as errors.
            If O.Contains("NewRow") Then
                Dim S_Desti_Code_ELE_JSON As String = Me.DGWLista.TextMatrix(I_Row, BaseColumn + 9).Trim                            'DestinationCode_JSON
                Dim S_BuyerOrder_Ele As String = Me.DGWLista.TextMatrix(I_Row, BaseColumn + 10).Trim                               'DocRefID_ELE_XML
                Dim S_FTE_MailTO As String = Me.DGWLista.TextMatrix(I_Row, BaseColumn + 4).Trim                                    'Mail_TOContact_RAI_JSON
                Dim S_Desti_Mittente As String = Me.DGWLista.TextMatrix(I_Row, BaseColumn + 3).Trim                                'Desti_Code_LocationID_JSON
                Dim S_FTE_Web_URL_JSON As String = Me.DGWLista.TextMatrix(I_Row, BaseColumn + 5).Trim                              '_Web_URL_JSONFatt_RAI_JSON
                Dim S_FTELE_TrasmetterId_RAI_JSON As String = Me.DGWLista.TextMatrix(I_Row, BaseColumn + 6).Trim                  'FTELE_TrasmetterId_RAI_JSON
                ' The header text only identifies the invoice in the error message; it plays no
                ' part in the count.
                Dim S_Intestazione_ELE_XML As String = S_FTE_Web_URL_JSON &
                                DIC_CLF_EDI_CLI_ELE & S_FTE_MailTO & DIC_CLF_EDI_LocID_ELE & S_Desti_Mittente & "|" & S_FTELE_TrasmetterId_RAI_JSON

                'Righe mancanti
                Dim Values() As String = Split(S_Desti_Code_ELE_JSON, "|")
                Dim Values1() As String = Split(S_BuyerOrder_Ele, "|")
                '1 Ciclo x prendere gli elementi di S_Desti_Code_ELE_JSON
                Dim RigheElenco As New List(Of String)
                For Each S_Desti In Values
                    Dim DC As New ImportLine
                    DC.LineText = S_Desti
                    'Se null passo avanti
                    If Trim(DC.LineText) <> "" Then
                        'Controllo se l'elemento è già nell'elenco completo
                        If RigheElenco.FindIndex(AddressOf DC.PredicatefindIndexVNum) < 0 Then
                            I_RowNum += 1
                            RigheElenco.Add(DC.LineText)
                        End If
                    End If
                Next
                '2 aggiungo gli elementi dell'elenco Values1
                For Each S_BuyerOrder In Values1
                    If Trim(S_BuyerOrder) <> "" And Val(S_BuyerOrder) > 0 Then
                        I_RowNum += 1
                        I += 1
                    End If
                Next
                'Sommo il riferimento del righello in alto
                If I > 0 Then
                    ' With "12|0|x|7", this adds one header line, giving 2 + 1 = 3 plus the
                    ' destination count.
                    I_RowNum += 1
                End If
                ' With six distinct destinations, two references and the header, the total is 9,
                ' so no error. One more destination makes it 10, which is an error.
                If I_RowNum > 9 Then
                    N_Err = N_Err + 1
                    Dim msg As String = "Codice Cliente Anagrafica non trovato per la fattura n. " & S_Intestazione_ELE_XML
                    myDlgMesg.AddResultLine(msg, False)
                End If
            End If
        Next I_Row

        ' The dialog is modal and is disposed once the user closes it.
        If N_Err > 0 Then
            myDlgMesg.ShowDialog(Me)
            myDlgMesg.Dispose()
            Return False
        End If
        DB1 = Nothing
        Return True
    End Function
#End Region

End Class
End Namespace
