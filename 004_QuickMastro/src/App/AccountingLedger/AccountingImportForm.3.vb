Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Resources2
Imports SessionState

Namespace App.AccountingLedger
    Partial Friend Class AccountingImportForm
        Inherits Form
#Disable Warning BC42105 ' I valori restituiti da una funzione non possono essere impostati
#Disable Warning BC42353 ' Questa funzione "As Boolean" è dichiarata senza "Async" ed è stata quindi avviata la sua esecuzione in modalità sincrona. Per sospendere il metodo corrente fino al completamento della chiamata, applicare l'operatore "Await" al risultato della chiamata o prendere in considerazione di contrassegnare la funzione con il modificatore "Async".
#Disable Warning BC42105 ' I valori restituiti da una funzione non possono essere impostati
#Disable Warning BC42353 ' Questa funzione "As Boolean" è dichiarata senza "Async" ed è stata quindi avviata la sua esecuzione in modalità sincrona. Per sospendere il metodo corrente fino al completamento della chiamata, applicare l'operatore "Await" al risultato della chiamata o prendere in considerazione di contrassegnare la funzione con il modificatore "Async".

        Private Sub LoadSelectedCellDetails(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FlexGrid.CurrentCellChanged

            With Me.FlexGrid

                If FlexGrid.CurrentCell Is Nothing Then Exit Sub


                ' A grid with a single column has no code column to read.
                If _exportStep = 0 Or FlexGrid.Cols - 1 = 0 Then Exit Sub

                Dim Stato, segno, ConfPatr, Periodo, Descrizione, Esercizio, Inizio, Fine, NumOp As String
                Dim aliq As String
                Dim codSp, tIVA, Sottoclassi As String

                Dim c0, c1, c2 As String

                Dim esito As Integer

                Dim CkC As String
                Dim romp As String
                Dim EsCpCod, EsDcCod, Esescpctr As String
                Dim i_nPathFileEsie As String
                Dim cap As String

                Dim Rs As Integer

                Dim xposcol As Integer
                Dim xposrow As Integer
                Dim loc_colsel As Integer
                Dim loc_selcella As Integer

                ' Columns work in pairs: loc_selcella is the pair index and loc_colsel is 0 for
                ' even and 1 for odd columns. For example, column 5 gives 2 and 1, and column 4
                ' gives 2 and 0.
                loc_selcella = Int(.CurrentCell.ColumnIndex / 2)
                loc_colsel = .CurrentCell.ColumnIndex - loc_selcella * 2

                If .CurrentCell.ColumnIndex = 0 Then
                    loc_colsel = 0
                End If

                ' xposcol receives the row index and xposrow the column index. siRow and siCol
                ' take them back in the right sense.
                xposcol = .CurrentCell.RowIndex
                xposrow = .CurrentCell.ColumnIndex

                Dim siCol As Integer
                Dim siRow As Integer

                siRow = xposcol
                siCol = xposrow

                ' An even column is moved one to the right, so clicking either cell of a pair
                ' reads the code in the odd column.
                If loc_colsel = 0 Then
                    loc_colsel = 1
                    siCol = siCol + 1
                End If
                ' An empty code cell does nothing and leaves _exportStep as it was.
                If loc_colsel = 1 And Trim(.TextMatrix(siRow, siCol)) <> "" Then

                    _exportStep = 0

                    Dim ce As String
                    Dim ca As Integer
                    Dim cpc As String
                    Dim go As String

                    ' The code needs at least four characters, because Mid rejects the negative
                    ' length a shorter one would give. For "ABC1234", cpc is "ABC" and cap is
                    ' "34".
                    ce = Trim(.TextMatrix(siRow, siCol))
                    ca = Len(ce)
                    cpc = Mid(ce, 1, ca - 4)

                    cap = Strings.Right(ce, 2)

                    ' The three file paths share the company prefix and the cap suffix and differ
                    ' only in the AppState text between them.
                    i_nPathFileEsie = AppState.ClientCode & AppState.ClientRegion & Trim(cpc) & StringTable.GetString2(313882) & AppState.ReportSourceText & cap & StringTable.GetString2(90252)

                    go = AppState.ClientCode & AppState.ClientRegion & Trim(cpc) & StringTable.GetString2(313882) & AppState.ReportBodyText & cap & StringTable.GetString2(90252)

                    Rs = 0

                    If Dir(i_nPathFileEsie) <> "" Then
                        esito = Apollo.ApolloAPI.sx_Use(i_nPathFileEsie, StringTable.GetString2(426702), 0, 3)
                        If esito = 0 Then
                            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & i_nPathFileEsie, MsgBoxStyle.Exclamation, StringTable.GetString2(314510))
                        End If
                    End If


                    If esito <> 0 Then
                    EsCpCod = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79034))
                    c1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79042))
                    Descrizione = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim
                    Esercizio = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104080))
                    EsDcCod = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104088))
                    Esescpctr = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(314540))
                    Sottoclassi = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(251538))
                    tIVA = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(314550))
                    codSp = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(314560))
                    c0 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(314570))
                    NumOp = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(134990))
                    c2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(251364))
                    Inizio = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425362)).Trim
                    Fine = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425384)).Trim
                    romp = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425242)).Trim

                    If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425544))) = 1 Then
                        Me.lblOpzioneIVA.Text = "Separata"
                    Else
                        Me.lblOpzioneIVA.Text = "Integrata"
                    End If

                    Apollo.ApolloAPI.sx_Go(2)
                    Apollo.ApolloAPI.sx_Close()
                    End If

                    Dim percorsoaliq As String
                    ' This stays "0" when the rates file is absent, so the label at the end then
                    ' shows 0.
                    aliq = 0
                    percorsoaliq = AppState.ClientCode & AppState.ClientRegion & Trim(cpc) & StringTable.GetString2(313882) & AppState.ButtonBrowseText & cap & StringTable.GetString2(90252)
                    If Dir(percorsoaliq) <> "" Then
                        esito = Apollo.ApolloAPI.sx_Use(percorsoaliq, StringTable.GetString2(314580), 0, 3)
                        If esito = 0 Then
                            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & percorsoaliq, MsgBoxStyle.Information, StringTable.GetString2(1720))
                        Else
                        ' The value comes from the last record of the rates file.
                        Apollo.ApolloAPI.sx_GoBottom()
                        aliq = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135010))
                        Apollo.ApolloAPI.sx_Close()
                        End If
                    End If

                    If Dir(go) <> "" Then
                        esito = Apollo.ApolloAPI.sx_Use(go, StringTable.GetString2(314590), 0, 3)
                        If esito = 0 Then
                            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & go, MsgBoxStyle.Exclamation, StringTable.GetString2(314510))
                        Else
                            ' The configuration values are taken from the first record.
                            Apollo.ApolloAPI.sx_Go(1)
                            ConfPatr = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(265202))
                            Stato = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(265218))
                            segno = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(314600))
                            CkC = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(314616))
                        End If
                    End If

                    ' This releases every Apollo area still open before the labels are filled.
                    Apollo.ApolloAPI.sx_CloseAll()

                    ' An empty or non-numeric value becomes "0".
                    segno = Val(segno)

                    Rs = 1
                    Periodo = c0
                    lblDescrizione.Text = Descrizione
                    lblDataEsercizio.Text = Inizio & StringTable.GetString2(59918) & Fine

                    ' Any other period code leaves the previous text in the label.
                    If Periodo = "00M" Then
                        lblPeriodoIVA.Text = "Mensile"
                    End If
                    If Periodo = "00T" Then
                        lblPeriodoIVA.Text = "Trimestrale"
                    End If
                    If Periodo = "00Y" Then
                        lblPeriodoIVA.Text = "Annuale"
                    End If
                    If Periodo = "00" Then
                        lblPeriodoIVA.Text = "Non Gestito"
                    End If

                    ' When CkC matches, the label is recoloured and the sign of the result is
                    ' inverted.
                    If CkC = StringTable.GetString2(64) Then

                        lblUtilePerdita.BackColor = ColorTranslator.FromOle(8421631)
                        lblUtilePerdita.ForeColor = Color.Black
                        segno = segno * -1

                    End If

                    ' For example, 1234567 is shown as "1,234,567", with the separator taken from
                    ' the current culture.
                    lblUtilePerdita.Text = VB6.Format(segno, "#,##0")
                    lblNumOp.Text = VB6.Format(Val(NumOp), "##,###,##0")
                    lblFatVendita.Text = VB6.Format(Val(aliq), "##,###,##0")

                    ' Any value other than "01", including an empty one, checks the box.
                    If Stato <> "01" Then
                        chkApertura.CheckState = CheckState.Checked
                    Else
                        chkApertura.CheckState = CheckState.Unchecked
                    End If

                    If ConfPatr <> "01" Then
                        chkChiusura.CheckState = CheckState.Checked
                    Else
                        chkChiusura.CheckState = CheckState.Unchecked
                    End If

                    ' When c2 differs from AppState.CacheMinutes and the cell left of the code
                    ' holds the marker, the marker is cleared and a warning shown. _exportStep is
                    ' reset before Exit Sub, or later cell changes would be ignored.
                    If AppState.CacheMinutes <> Val(c2) And .TextMatrix(siRow, siCol - 1) = StringTable.GetString2(8578) Then
                        .TextMatrix(siRow, siCol - 1) = ""
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(554800) & c2 & StringTable.GetString2(554872) & Descrizione & StringTable.GetString2(554906) & AppState.CacheMinutes & StringTable.GetString2(554948) & AppState.SpacerThirty & StringTable.GetString2(554998), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        _exportStep = 1
                        Exit Sub
                    End If

                    _exportStep = 1

                End If

            End With

        End Sub
#Enable Warning BC42105 ' I valori restituiti da una funzione non possono essere impostati
#Enable Warning BC42353 ' Questa funzione "As Boolean" è dichiarata senza "Async" ed è stata quindi avviata la sua esecuzione in modalità sincrona. Per sospendere il metodo corrente fino al completamento della chiamata, applicare l'operatore "Await" al risultato della chiamata o prendere in considerazione di contrassegnare la funzione con il modificatore "Async".
#Disable Warning BC42105 ' I valori restituiti da una funzione non possono essere impostati
#Disable Warning BC42353 ' Questa funzione "As Boolean" è dichiarata senza "Async" ed è stata quindi avviata la sua esecuzione in modalità sincrona. Per sospendere il metodo corrente fino al completamento della chiamata, applicare l'operatore "Await" al risultato della chiamata o prendere in considerazione di contrassegnare la funzione con il modificatore "Async".
        Private Sub CopyClickedCellToSelection(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexGrid.CellClick
            ' This runs before the copy, so if the clicked cell is the marker cell and the load
            ' cleared it, the selection grid receives the cleared text.
            LoadSelectedCellDetails(Nothing, Nothing)

            Dim RiempimentoSTR As String

            ' The selection grid is reduced to a single cell holding only the latest click.
            flexSelezioni.Clear()
            flexSelezioni.RowCount = 1
            flexSelezioni.ColumCount = 1

            ' This copies the clicked cell itself, not the code cell to its right that the load
            ' used.
            RiempimentoSTR = FlexGrid.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex)

            flexSelezioni.TextMatrix(0, 0) = RiempimentoSTR

        End Sub
        Private Sub HandleEmptyEvent(sender As Object, e As EventArgs) Handles Label5.Click

        End Sub
    End Class
End Namespace
