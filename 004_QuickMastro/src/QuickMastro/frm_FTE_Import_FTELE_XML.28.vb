' Saves the predefined account and code settings from this import form into several tables opened
' through Data.BatchRunner, using the Apollo record API to position, write and close. It first
' prunes the table opened by TryOpenUniqueFile, then writes form values into fixed record
' positions 1 to 4 of two more tables, and then copies the revenue-by-rate grid onto matching
' records of a third table. Each table is opened, written and closed before the next is opened,
' because every sx_ call works on whichever table was opened last. The four customer ledger values
' are also copied into SessionState.AppState so that later code sees them without reading the
' table again.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core


Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs four steps in a fixed order: prune, ledger/account rows, collection-code rows, per-rate
    ''' grid. Any exception ends the remaining steps with a message box, and writes already made by
    ''' earlier steps stay in place.
    ''' </summary>
    Private Sub RegistraContiPredefinitiCO()
        Try
            ' Later sx_ calls in the pruning loop work on the table opened here, until the
            ' sx_Close after the loop.
            Data.BatchRunner.TryOpenUniqueFile(SessionState.AppState.DefaultFilter, Resources2.StringTable.GetString2(70), Resources2.StringTable.GetString2(1001550))
            Dim LimitKeys As Long = Apollo.ApolloAPI.sx_RecCount()
            Dim LimitLoop As Long = 1
            Dim Index As Long = 1
            Do
                Apollo.ApolloAPI.sx_Go(Index)
                If Apollo.ApolloAPI.sx_Eof() Then
                    Exit Do
                End If

                ' LimitLoop is 1, so record 1 keeps its two fields and every later record has both
                ' fields blanked. For example, with three records, records 2 and 3 are blanked and
                ' record 1 is left as it is.
                If Index > LimitLoop Then
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1001574), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("")) ' CODICE IVA x CORRISPETTIVI
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1001596), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("")) ' CODICE VOCE PER CORRISPETTIVI
                End If

                ' The value read at 30 was blanked above for any record after the first. For those
                ' records, the delete test below depends only on the field read at 31.
                Dim CodiceIvaPred As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1001574)).Trim()
                Dim CodiceVoceRicaviPred As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1001620)).Trim()

                ' A record is marked for deletion only when both trimmed values are empty. Record
                ' 1 survives if either of its values is set.
                If CodiceIvaPred = "" And CodiceVoceRicaviPred = "" Then
                    Apollo.ApolloAPI.sx_Delete()
                End If

                ' Index advances even after a delete, so the scan visits each original record
                ' position once until sx_Eof reports the end.
                Index += 1
            Loop

            ' Packing runs only after the scan, so that deletions do not renumber the positions
            ' that sx_Go was stepping through during the loop.
            Apollo.ApolloAPI.sx_Pack()
            Apollo.ApolloAPI.sx_Close()

            ' This step is skipped silently if the table does not open, and SessionState is then
            ' left unchanged as well.
            If Data.BatchRunner.OpenReportExtraColumnAGTable(Resources2.StringTable.GetString2(70), True) Then

                Apollo.ApolloAPI.sx_Go(1)
                ' Record 1 stores the contributions code, ledger 1 and the withholding code.
                ' Record 2 reuses the same "Conto 1" field for the stamp-duty code.
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77678), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodRicContributi.Text)) 'Conto 1
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77202), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmbMastroClientiReg1.Text)) 'Mastro Clienti 1

                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77722), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodRitenute.Text)) 'Conto 2
                Apollo.ApolloAPI.sx_Go(2)
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77678), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodBolli.Text)) 'Conto 1
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77202), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmbMastroClientiReg2.Text)) 'Mastro Clienti 2

                ' Records 3 and 4 only carry a ledger value. The code assumes that at least four
                ' records already exist, because sx_Go is given fixed positions.
                Apollo.ApolloAPI.sx_Go(3)
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77202), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmbMastroClientiReg3.Text)) 'Mastro Clienti 3

                Apollo.ApolloAPI.sx_Go(4)
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77202), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmbMastroClientiReg4.Text)) 'Mastro Clienti 4

                Apollo.ApolloAPI.sx_Close()

                ' The session copies the four ledger combo texts under the property names shown,
                ' so other forms can read the values just saved.
                SessionState.AppState.TaxCode = cmbMastroClientiReg1.Text
                SessionState.AppState.VatNumber = cmbMastroClientiReg2.Text
                SessionState.AppState.MastroClientiReg3 = cmbMastroClientiReg3.Text
                SessionState.AppState.MastroClientiReg4 = cmbMastroClientiReg4.Text

            End If

            ' The four records of this table share one field layout: record 1 holds cash
            ' collection codes, record 2 holds electronic collection codes and record 3 holds
            ' ticket codes, while record 4 holds only a device id.
            If Data.BatchRunner.OpenReportAmountColumnTable(Resources2.StringTable.GetString2(70), True) Then

                'Codici entrata predefiniti in Parametri

                Apollo.ApolloAPI.sx_Go(1)
                ' Only record 1 receives the default VAT code and the four default revenue
                ' accounts.
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(233752), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodIvaCorrispettivi.Text)) ' Codice IVA Predefinito
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(93816), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodIncasso1.Text)) 'Cod. Incasso 1
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(410290), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodIncasso2.Text)) 'Cod. Incasso 2
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(410326), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodIncasso3.Text)) 'Cod. Incasso 3
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(410362), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodIncasso4.Text)) 'Cod. Incasso 4
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(233776), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodRicavoPred_CO1.Text)) 'Conto Ricavo 1
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(410308), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodRicavoPred_CO2.Text)) 'Conto Ricavo 2
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(410344), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodRicavoPred_CO3.Text)) 'Conto Ricavo 3
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(410380), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodRicavoPred_CO4.Text)) 'Conto Ricavo 4
                ' Device ids are stored with trailing spaces removed and in upper case, so " ab12
                ' " becomes " AB12". Leading spaces are kept.
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1021040), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtIdDispositivoPrinc.Text.TrimEnd.ToUpper()))

                ' The same four collection-code fields used for record 1 receive the electronic
                ' payment codes here.
                Apollo.ApolloAPI.sx_Go(2)
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1021040), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtIdDispositivo1.Text.TrimEnd.ToUpper()))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(93816), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodIncaElettr1.Text))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(410290), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodIncaElettr2.Text))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(410326), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodIncaElettr3.Text))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(410362), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodIncaElettr4.Text))

                ' Record 3 reuses those fields again for the ticket collection codes.
                Apollo.ApolloAPI.sx_Go(3)
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1021040), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtIdDispositivo2.Text.TrimEnd.ToUpper()))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(93816), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodIncaTicket1.Text))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(410290), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodIncaTicket2.Text))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(410326), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodIncaTicket3.Text))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(410362), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodIncaTicket4.Text))

                Apollo.ApolloAPI.sx_Go(4)
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1021040), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtIdDispositivo3.Text.TrimEnd.ToUpper()))

                Apollo.ApolloAPI.sx_Close()

            End If


            'Registrazione aliquote ricavi in grid aliq.ricavi
            'Ricavi x aliquota
            If Data.BatchRunner.OpenReportDateColumnTable(Resources2.StringTable.GetString2(70), True) Then
                With gridAliqRicaviCO
                    ' Each grid row is processed on its own. If two rows carry the same rate code,
                    ' the later row overwrites the earlier one in the table.
                    For Riga As Integer = 0 To .RowCount - 1
                        Dim CodAliq As String = .TextMatrix(Riga, 0).Trim
                        Dim ContoRic As String = .TextMatrix(Riga, 1).Trim
                        ' Only columns 0, 1, 3, 5 and 7 are read. Columns 2, 4 and 6 are not used
                        ' by this save.
                        Dim SottocRic As String = .TextMatrix(Riga, 3).Trim
                        Dim ContoIva As String = .TextMatrix(Riga, 5).Trim
                        Dim SottocIva As String = .TextMatrix(Riga, 7).Trim

                        ' Rows with an empty rate code are skipped, so blank trailing grid rows
                        ' write nothing.
                        If CodAliq <> "" Then
                            Dim IndexRec As Integer = 1
                            ' A linear scan restarts from record 1 for every grid row, which makes
                            ' the cost grid rows times table records.
                            Do
                                Apollo.ApolloAPI.sx_Go(IndexRec)
                                If Apollo.ApolloAPI.sx_Eof() Then
                                    Exit Do
                                End If

                                Dim CodAliqNow As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135564)).Trim()
                                ' Codes are compared after trimming on both sides, and the
                                ' comparison is exact and case-sensitive.
                                If CodAliq = CodAliqNow Then
                                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1021064), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ContoRic))
                                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1021086), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SottocRic))
                                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1021108), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ContoIva))
                                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1021130), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SottocIva))
                                    ' Only the first matching record is updated. If no record
                                    ' matches, the grid row is dropped and no new record is added.
                                    Exit Do
                                End If

                                IndexRec += 1
                            Loop
                        End If

                    Next

                End With
                Apollo.ApolloAPI.sx_Close()

            End If

        Catch ex As Exception
            ' The message shows only the exception text, and the procedure returns normally, so
            ' callers cannot tell whether the save failed.
            MsgBox(ex.Message, vbCritical, Resources2.StringTable.GetString2(1023068))
        End Try
    End Sub


End Class
End Namespace
