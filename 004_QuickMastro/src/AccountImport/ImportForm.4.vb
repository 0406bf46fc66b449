' Imports one semicolon-delimited invoice file into the flexFatture grid, drops blank rows and
' rejects files with no rows or too few columns. Each row is then checked in turn. Its month must
' match the session, the chosen registry picks a document type that ModeRouter may use to cancel
' the run, and its zero-padded number is looked up in an Apollo index. Only rows not found in that
' index go to ValidateInvoiceRow, after _currentCode, _selectedRegistry and _lastInvoiceNumber are
' set for them. Afterwards every Apollo area is closed, LicenseVerifier runs while the form is
' hidden, and a summary is shown unless the loop was aborted.
Imports Apollo
Imports UC_FLEXGRID
Imports RalveTra.MsgBoxOverrides
Imports CsvSupport
Imports ModeRouting
Imports Data
Imports Connections
Imports SessionState

Namespace AccountImport
    Partial Friend Class ImportForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Read only in the closing summary: zero picks the plain message, otherwise its value is
        ''' appended as the number of times item codes need checking.
        ''' </summary>
        Private gContaFatturePerImportare As Integer

        '''<summary>
        '''ImportInvoices - elabora file XML file riferiti al vecchio formato XML FATTURAPA (versione 1.2) </summary> 
        Private Sub ImportInvoices()

            ' Set when the row loop is abandoned (month mismatch or failed validation); it then
            ' suppresses the closing summary.
            Dim fileTelematico As Boolean = False
            ' Despite the name, counts rows that passed ValidateInvoiceRow and is printed in the
            ' summary.
            Dim Importo As Decimal = 0

            With flexFatture
                .Clear()
                .RowCount = 0
                .FixedCols = 0
                .FixedRows = 0

                ' The grid is emptied first so no rows or fixed rows from an earlier load remain.
                ExcelExport.LoadFileIntoGrid(txtPercorsoFatture.Text, flexFatture, True, ";"c)

                ' --- pulisce file vuoti
                Dim j As Int32 = 0
                ' After each removal the scan restarts from row 0, so every row whose first column
                ' is blank or only spaces is removed before any checks run.
                Do Until j > .RowCount - 1
                    If Trim(.TextMatrix(j, 0)) = "" Then
                        .RemoveItem(j)
                        j = 0
                    Else
                        j = j + 1
                    End If
                Loop

                Dim i As Int32 = 0
                If .RowCount - 1 < 0 Then
                    MsgBox("Non sono stati individuati file XML FATTURAPA nel percorso " & txtPercorsoFatture.Text, MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                    Exit Sub
                End If
                ' Fewer than 66 columns rejects the file; for example 60 columns gives 59 < 65 and
                ' the method exits.
                If .Cols - 1 < 65 Then
                    MsgBox("Numero di colonne errato nei file selezionati da percorso " & txtPercorsoFatture.Text & "; sembra che le fatture siano postume al 2020: stanno usando un altro programma!!", MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    Exit Sub
                End If

                Dim TotaleRighe, TotaleColonne As Int32
                TotaleRighe = .RowCount - 1
                TotaleColonne = .Cols - 1


                ' ========================================================================================================
                '
                '   *** LOOP FILE IMPORTATI ***
                '
                ' ========================================================================================================

                labeltop.Text = Resources2.StringTable.GetString2(1722) ' tutti i file selezionati vengono elaborati             
                Me.Text = Resources2.StringTable.GetString2(1721) 'Caricamento.
                labelfondo.Text = Str$(Int((ProgressBar.Value / ProgressBar.Maximum) * 100)) & "%"
                ProgressBar.Refresh()
                frameBarradistato.Visible = True

                ' --- variabili per progressbar ( n File )
                ' -----------------------------------------------------------
                Dim conta, totale, vecchio, percentuale As Int32
                conta = 1
                ' -----------------------------------------------------------
                totale = .RowCount - 1
                vecchio = 0
                percentuale = 0

                Dim TipoDoc1 As String
                Dim Piva As String

                Dim DataDoc As String

                ' Each row is one invoice; the loop can end early on a month mismatch, a failed
                ' validation or a cancelling ModeRouter result.
                For I = 0 To .RowCount - 1

                    ' --- Progress Bar ( n File )
                    ' -------------------------------
                    If conta > 1 Or percentuale <> vecchio Then
                        ' The value is clamped to 1..100 and the labels are refreshed only when it
                        ' rises more than 5 points above the last shown value.
                        percentuale = Int(((conta / totale) + 1) * 100)
                        If percentuale = 0 Then percentuale = 1
                        If percentuale > 100 Then percentuale = 100
                        If percentuale > vecchio + 5 Then
                            labeltop.Text = Resources2.StringTable.GetString2(1721)
                            labelfondo.Text = Str$(Int((ProgressBar.Value / ProgressBar.Maximum) * 100)) & "%"
                            vecchio = percentuale
                            Refresh()
                        End If
                    End If
                    ' -------------------------------

                    '================================================================================
                    '=== <DatiGeneraliDocumento> 
                    '================================================================================

                    ' Numero Doc e Data Doc
                    Dim NumeroDoc As Decimal = CDec(Val(Trim(.TextMatrix(I, 2))))

                    Piva = UCase(Trim(.TextMatrix(I, 4)))
                    _currentCode = Piva
                    ' The invoice number is the seek key, zero-padded to five digits: 42 becomes
                    ' "00042".
                    DataDoc = NumeroDoc.ToString("00000")

                    Dim mese As String
                    ' Padding with ten spaces keeps Mid from returning a short string, so a first
                    ' column shorter than nine characters yields a blank month, which Val reads as
                    ' 0.
                    mese = Mid(.TextMatrix(I, 1) & Space(10), 9, 2)

                    ' The row's month must equal the month in characters 9-10 of either AppState
                    ' value; otherwise the whole import stops here.
                    If Val(mese) <> Val(Mid(AppState.CurrencySymbol, 9, 2)) And Val(mese) <> Val(Mid(AppState.CurrencyCode, 9, 2)) Then
                        MsgBox("Si è selezionato di importare i dati dal mese " & mese & "; nel menù a tendina devi selezionare " & Mid(AppState.CurrencyCode, 9, 2) & ";  fatture in esame di cliente: " & Piva & ", numero: " & Str(NumeroDoc), MsgBoxStyle.Exclamation)
                        fileTelematico = True
                        Exit For
                    End If

                    ' --- DA IMPORTARE?
                    '---------------------
                    _selectedRegistry = cmbRegistro.Items(cmbRegistro.SelectedIndex).ToString
                    ' Registry items "1" to "4" map to the document-type codes; any other item
                    ' leaves TipoDoc1 with its previous value.
                    Select Case _selectedRegistry
                        Case "1"
                            TipoDoc1 = Trim("FATTEMITE")
                        Case "2"
                            TipoDoc1 = Trim("NOTAEMITE")
                        Case "3"
                            TipoDoc1 = Trim("PARCLIENTI")
                        Case "4"
                            TipoDoc1 = Trim("PARTECAPOC")
                    End Select

                    Dim ritorno As Integer = 0
                    ModeRouter.ParseModeCode(TipoDoc1, ritorno)
                    Dim operazione As Integer
                    ModeRouter.ApplyMode(ritorno, operazione, Resources2.StringTable.GetString2(70))

                    ' An operation code of 3 from ModeRouter cancels the import: all Apollo areas
                    ' are closed and neither LicenseVerifier nor the summary runs.
                    If operazione = 3 Then
                        ApolloAPI.sx_CloseAll()
                        Exit Sub
                    End If

                    ' --- CONTROLLO OK ----------------------------------------------
                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("DATADOC"))
                    ' A nonzero seek result means the number already exists, so the row is not
                    ' imported; a warning appears only when the first two characters of the stored
                    ' CLIFAT differ from this row's Piva.
                    If ApolloAPI.sx_Seek(DataDoc) <> 0 Then
                        Dim ClienteFatturaPrec As String = ApolloAPI.sx_GetString("CLIFAT").Trim
                        ' The area is closed on both branches before moving on, so each row
                        ' reopens a fresh lookup.
                        ApolloAPI.sx_Select(BatchRunner.Setting144)
                        ApolloAPI.sx_Close()

                        If Mid(ClienteFatturaPrec, 1, 2) <> Piva Then
                            MsgBox("ATTENZIONE LA DATA " & DataDoc & " è stata assegnata ad una fattura (n." & ClienteFatturaPrec & ") di un altro cliente ( piva = " & Piva & " ) quindi la data " & DataDoc & " non verra' importata, oppure Apri il file F_TEMP e correggi la data inserita per la fattura di cliente ", MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                        End If
                    Else
                        ApolloAPI.sx_Select(BatchRunner.Setting144)
                        ApolloAPI.sx_Close()

                        ' --- DATA DOC OK, IMPORTA ------------------------
                        _lastInvoiceNumber = DataDoc
                        ' A failed validation aborts the remaining rows and suppresses the
                        ' summary.
                        If ValidateInvoiceRow(I) = False Then
                            fileTelematico = True
                            Exit For
                        End If
                        Importo += 1
                    End If

                    ' conta advances once per processed row and drives the progress percentage.
                    conta = conta + 1
                Next

            End With

            '================================================================================
            '=== CHIUDI F_TEMP 
            '================================================================================
            ApolloAPI.sx_CloseAll()

            Dim TitoloBackup As String = AppState.CurrencySymbol
            ' The form is hidden while LicenseVerifier.RunProcess runs and is shown again
            ' afterwards.
            Me.Visible = False
            LicenseVerifier.RunProcess("", False, False, False)
            Me.Visible = True

            ' The summary appears only when every row was processed without an abort.
            If fileTelematico = False Then
                If gContaFatturePerImportare = 0 Then
                    MsgBox("Nessuna Fattura importata." & Str(Importo) & " fatture analizzate. Importate", MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                Else
                    MsgBox("Nessuna Fattura importata." & Str(Importo) & " fatture analizzate. Verificare codici Articoli " & gContaFatturePerImportare & " volte", MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                End If
            End If

        End Sub

    End Class
End Namespace
