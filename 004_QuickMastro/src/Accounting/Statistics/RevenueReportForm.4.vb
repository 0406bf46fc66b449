' Builds a grid of account totals, one row per account code and year and one column per period,
' over the chosen year and the four before it, then passes it to BuildRevenueReport. For each year
' whose archive file exists, it switches AppState.ClientNote and ArchiveKey to that year, queries
' tmp1 and reads ten posting slots from each record. Each slot is filtered by its DEBITO or
' CREDITO prefix and by the four excluded master codes, signed, and added to the grid. The session
' year is changed during the loop and put back at the end and in the error handler. After the
' loop, the grid is sorted and its distinct codes are counted, and that count can stop the report.
Imports Apollo.ApolloAPI
Imports System.Windows.Controls
Imports RestSharp
Imports MigraDoc.DocumentObjectModel
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports Activation
Imports Data
Imports FileServices
Imports Formatting
Imports SessionState
Namespace Accounting.Statistics
Partial Friend Class RevenueReportForm
Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Returns True only when rows were found and BuildRevenueReport ran. A block of more than 30
	''' CREDITO codes, no rows found, or a runtime error all return False after a message.
	''' </summary>
	Private Function GenerateReport() As Boolean
		
		Dim i As Integer
		Dim strSQL As String
		Dim z As Integer
		Dim tb4 As String
		Dim tb3 As String
		Dim importo As Decimal
		Dim posizione As Integer
		Dim ct1 As Integer
		Dim ct As String
		Dim y2 As String
		Dim y As Decimal
		Dim Seg As String
		Dim resto As Integer
		Dim Caus As String
		Dim r As Integer
        Dim larg, larg1, j2, chiave, riga As String
        Dim rll_result As Integer
        Dim N_Mastro1, N_Mastro2, N_Mastro3, N_Mastro4 As String
		Dim Mese As Integer
		Dim MeseS As String
		Dim righe As Integer
		Dim numr As Integer
        Dim numr1, numr2 As Integer
        Dim nriga1 As String
        Dim arraddebito, larrcredito As Integer
        Dim NAnno, NAnno1 As String
        Dim iprog1 As Integer
		Dim numero As Boolean

        GenerateReport = False

        On Error GoTo err_Stampa

        ' Each non-empty field is a prefix: a code whose leading characters equal it is left out
        ' of the totals. For example, "15" removes every code beginning with "15".
        N_Mastro1 = Trim(txtMastro1.Text)
        N_Mastro2 = Trim(txtMastro2.Text)
        N_Mastro3 = Trim(txtMastro3.Text)
        N_Mastro4 = Trim(txtMastro4.Text)


        _isBusy = LicenseChecks.IsFieldEditable("c4entry", True)


        NAnno = Trim(cmdAnno.Text)
        NAnno1 = Trim(cmdAnno.Text)


		'CONTROLLA BUDGET
		frameBudget.Text = NAnno1
        ' All four labels carry the year taken from cmdAnno.
        lblTestoCosti.Text = "Costi " & NAnno1 & " (in migliaia o milioni)"
        lblTestoRicavi.Text = "Ricavi " & NAnno1 & " (in migliaia o milioni)"
        lblTestoNFattVendita.Text = "Num. Fatture Vend. " & NAnno1 & " (in migliaia o milioni)"
        lblTestoDifferenza.Text = "Utile/Perdita " & NAnno1 & " (in migliaia o milioni)"

        ' Clears the grid. It has 25 columns: the key in column 0, periods in 1 to 12, the
        ' description in 13 and the code in 14.
        With flexData
            .RowCount = 0
            .Cols = 25
            .set_ColWidth(0, 80)
            For z = 0 To .ColumCount - 1
                .set_ColWidth(z, 100)
            Next
        End With

        numr1 = 0
        numr2 = 0
        righe = -1

        ' Mese and the loop bounds are fixed here, before the loop overwrites AppState.ClientNote.
        ' MeseS keeps the original value so it can be restored. For example, ClientNote "23" gives
        ' Mese 2023, so the loop runs over 2019 to 2023.
        Mese = 2000 + Val(AppState.ClientNote)
        arraddebito = 4
        larrcredito = Mese - arraddebito
        MeseS = AppState.ClientNote

        For resto = larrcredito To Mese

            ' Seg is the two characters from position 3 of the formatted year. Caus joins it to
            ' the session path parts to test whether that year's archive exists.
            Seg = Mid(resto.ToString("."), 3, 2)
            Caus = (AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonHelpText & Seg & QUICKFILE)

            If System.IO.File.Exists(Caus) Then

                'SELEZIONO LA CAUSALE
                AppState.ClientNote = Seg
                AppState.ArchiveKey = AppState.ClientNote
                FileSetup.rll_setfile()

                'SELEZIONO REGISTRAZIONI
                AmountFormatter.RebuildRecordFile()

                BatchRunner.OpenReportOutputTextTable("", True)

                BatchRunner.OpenReportTertiaryTable("", True)

                sx_GoTop()
                BatchRunner.ScanAlphaTags("", True)

                sx_CloseIndexes()

                sx_Query("")

                ' Beyond all columns, the query lists the posting fields explicitly. flag1 is
                ' added only when chkMovimenti is unchecked.
                strSQL = "SELECT * "
                strSQL = strSQL & " ,a"
                strSQL = strSQL & " ,n_doc"
                strSQL = strSQL & " ,tipo_doc"

                strSQL = strSQL & " ,descriz"
                strSQL = strSQL & " ,destin"
                strSQL = strSQL & " ,codice"
                strSQL = strSQL & " ,agg"

                strSQL = strSQL & " ,n_acq"

                strSQL = strSQL & " ,cod_a"
                strSQL = strSQL & " ,d_doc"
                strSQL = strSQL & " ,n_reg"

                If Not chkMovimenti.Checked Then
                    strSQL = strSQL & " ,flag1"
                End If

                strSQL = strSQL & " from tmp1 as a"

                rll_result = sx_Query(strSQL)

                ' Records are read only when the query returned at least one.
                i = sx_QueryRecCount() 'recupero il numero dei record

                labelProgress.Text = "Num Prog: " & Str(resto)
                frameStatistiche2.Refresh()
                If i > 0 Then 'elabora se i># zero


                    nriga1 = resto
                    With flexData

                        r = 0
                        Do
                            sx_Select(BatchRunner.AlphaCursor)

                            If sx_Eof() <> 0 Then
                                Exit Do
                            End If
                            ' Characters 3 and 4 of numriga give the grid column for the amount.
                            ' For example, "xx05..." gives Val("05") = 5, which is column 5.
                            larg = sx_GetString("c4entry.numriga").Trim

                            posizione = Val(Mid(larg, 3, 2))

                            ' Each record holds ten slots, cauale0 to cauale9. The first 7
                            ' characters are the code, characters 8 to 16 are the amount, and
                            ' character 17 is the side.
                            For ct1 = 0 To 9

                                ct = "tmp1.cauale" & Trim(Str(ct1))
                                tb4 = sx_GetString(ct)

                                tb3 = Trim(Mid(tb4, 1, 7))

                                ' Without OptionConto, totals are kept per category: "1234567"
                                ' becomes "123.", so all accounts sharing the first three
                                ' characters fall into one row.
                                If Not OptionConto.Checked Then
                                    tb3 = Mid(tb3 & Space(7), 1, 3) & "."
                                End If

                                'CONTROLLA IL MASTRO
                                numero = False
                                ' Only codes starting with DEBITO or CREDITO are counted, and any
                                ' matching exclusion prefix turns the slot off again. The code is
                                ' padded with spaces so that Mid never runs short.
                                If tb3 <> "" And (Mid(tb3, 1, 1) = DEBITO Or Mid(tb3, 1, 1) = CREDITO) Then
                                    numero = True

                                    If Len(N_Mastro1) > 0 Then
                                        If N_Mastro1 = Mid(tb3 & Space(7), 1, Len(N_Mastro1)) Then
                                            numero = False
                                        End If
                                    End If
                                    If Len(N_Mastro2) > 0 Then
                                        If N_Mastro2 = Mid(tb3 & Space(7), 1, Len(N_Mastro2)) Then
                                            numero = False
                                        End If
                                    End If
                                    If Len(N_Mastro3) > 0 Then
                                        If N_Mastro3 = Mid(tb3 & Space(7), 1, Len(N_Mastro3)) Then
                                            numero = False
                                        End If
                                    End If
                                    If Len(N_Mastro4) > 0 Then
                                        If N_Mastro4 = Mid(tb3 & Space(7), 1, Len(N_Mastro4)) Then
                                            numero = False
                                        End If
                                    End If
                                End If

                                If numero Then

                                    y = Val(AmountFormatter.DecodeAmountText(Mid(tb4, 8, 9)))

                                    y2 = Mid(tb4, 17, 1)
                                    If y <> 0 Then
                                        ' An entry on the opposite side of the account's own
                                        ' nature is subtracted. For example, 150 marked ORB_DARE
                                        ' on a CREDITO code becomes -150.
                                        If (y2 = ORB_DARE And Mid(tb3, 1, 1) = CREDITO) Then y = y * -1
                                        If (y2 = ORB_AVERE And Mid(tb3, 1, 1) = DEBITO) Then y = y * -1

                                        ' The key is the code followed by the year, so the same
                                        ' account gets a separate row for each year.
                                        chiave = tb3 & nriga1
                                        iprog1 = .FindRow(chiave, -1, 0, True, True)
                                        If iprog1 >= 0 Then
                                            ' If a row already exists, the signed amount is added
                                            ' to the value in that row's period column.
                                            importo = Val(.get_TextMatrix(iprog1, posizione))
                                            .set_TextMatrix(iprog1, posizione, Str(importo + y))
                                        Else
                                            larg1 = ""

                                            ' The description lookup uses the account table when
                                            ' OptionConto is set, and the category table on the
                                            ' first three characters otherwise. It stays empty if
                                            ' the seek fails.
                                            If OptionConto.Checked Then

                                                sx_Select(BatchRunner.ReportTertiaryTableArea)

                                                'CONTI
                                                If sx_Seek(tb3) <> 0 Then

                                                    larg1 = sx_GetString("mastro.descmast").Substring(0, 12) & " (" & tb3 & ")"

                                                End If
                                            Else
                                                sx_Select(BatchRunner.ReportOutputTextArea)

                                                If sx_Seek(Mid(tb3, 1, 3)) <> 0 Then

                                                    larg1 = sx_GetString("catmast.descmast").Substring(0, 12) & " (" & Mid(tb3, 1, 3) & ")"

                                                End If
                                            End If

                                            ' The record cursor is selected again so that the next
                                            ' slot and sx_Skip read tmp1 rather than the lookup
                                            ' table.
                                            sx_Select(BatchRunner.AlphaCursor)

                                            riga = chiave

                                            ' A new row puts "." in all twelve period columns
                                            ' except the current one, which gets the amount. It
                                            ' then appends the description and the code.
                                            For numr = 1 To 12

                                                j2 = "."
                                                If numr = posizione Then
                                                    j2 = Str(y)
                                                End If

                                                riga = riga & VB.vbTab & j2
                                            Next numr

                                            riga = riga & VB.vbTab & larg1

                                            ' New rows are added only for years no earlier than
                                            ' the cmdAnno year minus four.
                                            If Val(nriga1) >= (Val(NAnno) - arraddebito) Then

                                                .AddItem(riga & VB.vbTab & tb3, -1)

                                            End If


                                        End If

                                    End If

                                End If

                            Next ct1
                            sx_Select(BatchRunner.AlphaCursor)

                            sx_Skip(1)


                        Loop
                        ' Rows build up over all years, so righe holds the grid size after the
                        ' last year that had records. It stays -1 if no year did.
                        righe = .RowCount - 1


                    End With 'Fine elabora se i ># zero

                End If
            End If
            ' Each year's tables are closed before the next year's files are opened.
            sx_CloseAll()
        Next resto


        'calcola il numero delle fatt.Vendita emesse e ricevute
        flexData.Sort_Manuale({14}, ComponentModel.ListSortDirection.Ascending, 0)
        ' The buffer has eight characters against seven-character keys, so the first row always
        ' counts as a new code.
        Dim templbuff As String = "00000000"
        Dim righePrec As String
        ' A code is counted only when it differs from the previous row, so rows with the same code
        ' must be adjacent. The sort on column 14 puts them together.
        For ind As Integer = 0 To flexData.RowCount - 1
            ' The first seven key characters are compared with the previous row. Each change adds
            ' one to the CREDITO count (numr2) or to the other count (numr1).
            righePrec = flexData.get_TextMatrix(ind, 0).Trim.Substring(0, 7)
            If righePrec <> templbuff Then
                If righePrec.StartsWith(CREDITO) Then
                    numr2 += 1
                Else
                    numr1 += 1
                End If
                templbuff = righePrec
            End If
        Next

        ' The session year saved in MeseS is restored so that later code sees the original
        ' archive.
        AppState.ClientNote = MeseS
        AppState.ArchiveKey = AppState.ClientNote
        FileSetup.rll_setfile()

        labelProgress.Text = ""
        frameStatistiche2.Refresh()

		'****************************************************************
		'CONTROLLA IL NMR DELLE FATTURE
		'*****************************************************************

		If OptionConto.Checked Then
			
			' With OptionConto set, more than 30 distinct CREDITO codes stops the function before
			' any report is built.
			If numr2 > 30 Then
                QuickMastro.MsgBoxOverrides.MsgBox("il Numero delle Fatture di Vendita è: " & Str(numr2) & VB.vbCrLf & VB.vbCrLf & "Smista i conti a/r delle Fatture su un'altro Mastro (Es. 150...)" & VB.vbCrLf & VB.vbCrLf & "CTRL_NUMFATTUREMASTRO CLIENTI", MsgBoxStyle.Information, "ATTENZIONE..!!")
				Exit Function
			End If
		End If
		
		If righe >= 0 Then
			BuildRevenueReport()
			GenerateReport = True
		Else
            QuickMastro.MsgBoxOverrides.MsgBox("Nessuna registrazione trovata", MsgBoxStyle.Information, "ATTENZIONE..!!")
        End If
        Exit Function

		
err_Stampa: 
        QuickMastro.MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Exclamation, "ATTENZIONE..!!")
        ' After the message, the function stops and returns False. The year the loop switched
        ' to is put back first, as at the end of a full run.
        sx_CloseAll()
        ' The year is restored only if the loop had already changed it. MeseS is checked because
        ' the error may occur before it is set.
        If MeseS IsNot Nothing AndAlso AppState.ClientNote <> MeseS Then
            AppState.ClientNote = MeseS
            AppState.ArchiveKey = AppState.ClientNote
            FileSetup.rll_setfile()
        End If
        Exit Function
		
	End Function
End Class
End Namespace
