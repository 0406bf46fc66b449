' Formats and inspects the rows of the invoice-import grid DGWLista, and looks up registry records
' through the Apollo API. FormatGridRows reads cell text at offsets from BaseColumn to convert
' dates, colour cells and mark rows as credit notes. HasWithholdingAmount scans the same grid and
' uses the BaseColumn+1 and BaseColumn+2 values as indices into listaFATTURE and its invoice
' bodies. LookupRecord selects the registry work area, then either runs a query or seeks a key,
' and returns IDCAGE while filling its ByRef outputs from the matched record.
Imports System.Xml.Serialization
Imports Newtonsoft.Json
Imports System.Web
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json.Linq
Imports RestSharp

Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With no argument (riga = -1) every row is formatted; a riga of 0 or more formats only that
    ''' one row. An empty grid exits at once.
    ''' </summary>
    Private Sub FormatGridRows(Optional riga As Long = -1)
        With DGWLista
            Dim END_ROW As Long = .RowCount - 1
            If END_ROW < 0 Then Exit Sub
            Dim START_ROW As Long = 0
            If riga >= 0 Then
                END_ROW = riga
                START_ROW = riga
            End If
            For r As Integer = START_ROW To END_ROW
                ' Any exception in a row skips the remaining steps for that row only, and the loop
                ' goes on with the next row.
                Try
                    Dim strDate As String = .TextMatrix(r, BaseColumn + 3).Trim
                    Dim dg As DataGridViewCell = .Rows(r).Cells(BaseColumn + 3)
                    ' The date text is read by position as day/month/year, so "05/03/2024" gives
                    ' day "05", month "03" and year "2024", which are converted to integers for
                    ' the Date constructor. Text shorter than ten characters throws.
                    dg.Value = New Date(strDate.Substring(6, 4), strDate.Substring(3, 2), strDate.Substring(0, 2))
                    Dim _riga As Integer = r
                    Dim str As String = .TextMatrix(_riga, BaseColumn + 10).Trim
                    ' Any letter or asterisk in the BaseColumn+10 text highlights that cell in
                    ' LightSalmon; digits and punctuation alone leave it unchanged.
                    Dim indexNO As Integer = str.IndexOfAny("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz*".ToCharArray)
                    If indexNO >= 0 Then
                        .CellBack(_riga, BaseColumn + 10, _riga, BaseColumn + 10) = Color.LightSalmon
                    End If

                    Dim str_XF As String = .TextMatrix(_riga, BaseColumn + 20).Trim
                    Dim str_XF_Txt As String = .TextMatrix(_riga, BaseColumn + 21).Trim
                    ' An empty BaseColumn+20 value hides the image cell at DetailColumnLimit by
                    ' giving it a transparent image and all-white colours, selection colours
                    ' included.
                    If str_XF = "" Then
                        Dim CELL_IMAGE_invio As New DataGridViewImageCell
                        CELL_IMAGE_invio = .Rows(_riga).Cells(DetailColumnLimit)
                        CELL_IMAGE_invio.Value = AmountTools.AppHelpers.CreateTransparentImage()
                        CELL_IMAGE_invio.Style.ForeColor = Color.White
                        CELL_IMAGE_invio.Style.BackColor = Color.White
                        CELL_IMAGE_invio.Style.SelectionForeColor = Color.White
                        CELL_IMAGE_invio.Style.SelectionBackColor = Color.White
                    End If

                    ' An empty BaseColumn+21 value marks the row as a credit note: the label goes
                    ' into BaseColumn+15, the double-click hint into column 0, and every cell
                    ' turns light grey on brown.
                    If str_XF_Txt = "" Then
                        .TextMatrix(_riga, BaseColumn + 15) = "Nota Credito"
                        .TextMatrix(_riga, 0) = "Doppio click sulla riga per convertire nota credito"
                        For j = 0 To .ColumnCount - 1
                            Dim cella As DataGridViewCell = .Rows(_riga).Cells(j)
                            cella.Style.ForeColor = Color.LightGray
                            cella.Style.BackColor = Color.Brown
                            cella.Style.SelectionForeColor = Color.LightGray
                            cella.Style.SelectionBackColor = Color.Brown
                        Next
                    End If

                    Dim str_Rit = .TextMatrix(_riga, BaseColumn + 15).Trim
                    Dim str_NOTCRDT = .TextMatrix(_riga, BaseColumn + 24).Trim
                    ' The credit-note step above writes into BaseColumn+15, so this branch also
                    ' runs for those rows. Any other non-empty BaseColumn+15 text colours only
                    ' that cell.
                    If str_Rit <> "" Then
                        Dim CELLA As DataGridViewCell = .Rows(_riga).Cells(BaseColumn + 15)
                        CELLA.Style.ForeColor = Color.LightGray
                        CELLA.Style.BackColor = Color.Brown
                        CELLA.Style.SelectionForeColor = Color.LightGray
                        CELLA.Style.SelectionBackColor = Color.Brown
                    End If
                    ' A non-empty BaseColumn+24 value paints cells 0 through BaseColumn+25 black
                    ' on the success colour, overriding colours set above, but the selection back
                    ' colour is left unchanged.
                    If str_NOTCRDT <> "" Then
                        Dim CELLA As DataGridViewCell
                        Dim N_Col = 25 + BaseColumn
                        For iC = 0 To N_Col
                            CELLA = .Rows(_riga).Cells(iC)
                            CELLA.Style.ForeColor = Color.Black
                            CELLA.Style.BackColor = SessionState.AppState.SuccessColor
                            CELLA.Style.SelectionForeColor = Color.Black
                        Next
                    End If

                Catch ex As Exception
                End Try

            Next
        End With
    End Sub
    ''' <summary>
    ''' Returns True at the first row whose column 0 contains "TD04", whose BaseColumn+21 is not
    ''' empty, and whose ordinary invoice body has a withholding amount above zero. Returns False
    ''' after all rows otherwise.
    ''' </summary>
    Private Function HasWithholdingAmount() As Boolean
        'restituisceTRUE se ci sono ritenute PEr ORD

        HasWithholdingAmount = True
        With DGWLista
            Dim idx As Integer = 0
            Dim i As Long
            For i = 0 To .RowCount - 1
                Dim s As String = .TextMatrix(i, 0)
                Dim lSDI As String = .TextMatrix(i, BaseColumn + 21).Trim
                If s.Contains("TD04") And lSDI <> "" Then
                    ' Val turns non-numeric text into 0, so such a row reads the first file and
                    ' first body.
                    Dim idx_file_import As Long = Val(.TextMatrix(i, BaseColumn + 1))
                    Dim idx_FatturaBODY As Long = Val(.TextMatrix(i, BaseColumn + 2))
                    If listaFATTURE(idx_file_import).IsFatturaOrdinaria Then
                        For Each RIT As clsFatturaXML_Ordinaria._FatturaElettronicaBody._DatiGenerali._DatiGeneraliDocumento._DatiRitenuta In listaFATTURE(idx_file_import).FTE_ORD.FatturaElettronicaBody(idx_FatturaBODY).DatiGenerali.DatiGeneraliDocumento.DatiRitenuta
                            ' Val reads a dot as the decimal separator, so "12.50" counts as 12.5,
                            ' while "0.00" or empty text does not count.
                            If Val(RIT.ImportoRitenuta) > 0 Then
                                HasWithholdingAmount = True
                                Exit Function
                            End If
                        Next
                    End If

                End If
            Next
        End With
        HasWithholdingAmount = False
    End Function
    ''' <summary>
    ''' Returns the trimmed IDCAGE field of the matched record, or "" when nothing matches.
    ''' </summary>
    Private Function LookupRecord(TIPODOC As String, CLIFOR As String, IDFISCALE As String, CODICEFISCALE As String, ByRef idNAZIONE As String, ByRef DENOMINAZIONE As String, ByRef DATAGDPR As String, ByRef EMAIL As String) As String
        'Ritorna IDCAGE
        LookupRecord = ""
        ' Only these two outputs are cleared, so DATAGDPR and EMAIL keep the caller's values when
        ' no record is found.
        idNAZIONE = ""
        DENOMINAZIONE = ""
        ' Every later sx_ call works on the work area selected here.
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.RegistryArea)
        Dim Loc_Str_SQL As String = ""
        If CODICEFISCALE = "" Then CODICEFISCALE = Resources2.StringTable.GetString2(8586)
        Dim chiave_MainDAT As String = ""
        Dim f_txt As String = Resources2.StringTable.GetString2(16796)
        ' TIPODOC "A" swaps the prefix text, which goes into both the query and the seek key.
        If TIPODOC = "A" Then f_txt = Resources2.StringTable.GetString2(16802)
        chiave_MainDAT = f_txt & IDFISCALE.Trim
        Dim IDCAGE As String = ""
        CLIFOR = CLIFOR.Trim
        ' With a CLIFOR value the lookup is a query combining IDFISCALE, CLIFOR and the prefix.
        ' With CLIFOR blank it is a seek on the prefix plus the trimmed IDFISCALE.
        If CLIFOR <> "" Then
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
            Loc_Str_SQL = Resources2.StringTable.GetString2(151396) & IDFISCALE & Resources2.StringTable.GetString2(151432) & CLIFOR & Resources2.StringTable.GetString2(1002626) & f_txt & Resources2.StringTable.GetString2(616866)
            Dim IdxQuery As Integer = Apollo.ApolloAPI.sx_Query(Loc_Str_SQL)
            Dim rec_count As Integer = Apollo.ApolloAPI.sx_QueryRecCount
            If rec_count > 0 Then
                IDCAGE = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(190678)).Trim
                DENOMINAZIONE = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104746)).TrimEnd
                idNAZIONE = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1002692))
                DATAGDPR = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(655808)).Trim
                EMAIL = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(655830)).Trim
                Return IDCAGE
            End If
        Else
            'SOLO CON CODICE FISCALE
            Dim IdxQuery As Integer = Apollo.ApolloAPI.sx_Query("")
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(151274)))
            Dim esito As Integer = Apollo.ApolloAPI.sx_Seek(chiave_MainDAT)
            ' The integer result of sx_Seek is used as a Boolean, so any non-zero value means the
            ' key was found.
            If esito Then
                IDCAGE = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(190678)).Trim
                DENOMINAZIONE = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104746)).TrimEnd
                idNAZIONE = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1002692))
                DATAGDPR = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(655808)).Trim
                EMAIL = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(655830)).Trim
                Return IDCAGE
            End If
        End If

        ' This is reached only when neither branch matched. The found paths return with their own
        ' order still set.
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(151274)))

        ' On this path IDCAGE is still "".
        Return IDCAGE
    End Function
End Class
End Namespace
