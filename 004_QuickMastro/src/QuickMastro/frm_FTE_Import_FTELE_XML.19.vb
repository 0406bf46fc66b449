' Lists electronic-invoice XML records from an indexed data area and imports each one that falls
' in a date range, then can re-sort the resulting grid into fiscal order. StartImport builds a
' filter query from the form's options, walks the matching records, and fills gaps from a second
' area and from the XML file itself. For each file found on disk it calls ImportaXML. After the
' loop it shows a summary and calls OrdinamentoFiscale, which sorts the grid rows by document date
' and then by document number.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
Imports ICSharpCode.SharpZipLib
Imports ICSharpCode.SharpZipLib.Zip
Imports MigraDoc.DocumentObjectModel.Tables
Imports Microsoft.VisualBasic.FileIO
Imports System.Globalization
Imports System.Windows
Imports Apollo.ApolloAPI
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Xml
Imports System.Xml.Serialization
Imports QuickMastro.clsFatturaPA
Imports QuickMastro.clsFTE_Commessa
Imports QuickMastro.clsMicroPOS
Imports System.ComponentModel
Imports System.Windows.Controls
Imports Microsoft.VisualBasic.Logging
Imports Microsoft.VisualBasic.ApplicationServices.ApplicationBase
Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the final "Terminato" count; StartImport hides it before building the report and shows
    ''' it again only when a count is available.
    ''' </summary>
    Public WithEvents lblMessaggioResult As System.Windows.Forms.Label

    ''' <summary>
    ''' Sorts the grid with a temporary helper column whose text key makes a plain string sort
    ''' follow date order first, then numeric order of the invoice number; any error is reported in
    ''' a message box.
    ''' </summary>
    Sub OrdinamentoFiscale()
        Try
            'Ordinamento Data Fattura e Numerico su VAL(Numero)
            If DGWLista.RowCount = 0 Then Exit Sub
            ' Nothing happens unless fiscal ordering is ticked; an empty grid has already returned
            ' above.
            If chkOrdFiscale.Checked Then
                Dim cWrk As System.Windows.Forms.DataGridViewTextBoxColumn
                cWrk = New System.Windows.Forms.DataGridViewTextBoxColumn
                ' _counterSix keeps the index of the temporary column so that the key writes and
                ' the sort can address it.
                _counterSix = DGWLista.Columns.Add(cWrk)
                For ln As Long = 0 To DGWLista.RowCount - 1
                    Dim DataFatt As String = DGWLista.TextMatrix(CInt(ln), BaseColumn + 3)
                    Dim Numero As String = DGWLista.TextMatrix(CInt(ln), BaseColumn + 4)
                    'si suppone che sia una stringa numerica...
                    Dim Numero1 As String = Regex.Replace(Numero, "[,\.]", "")
                    ' Commas and dots are removed and the number is left-padded with zeros to 30
                    ' characters, so string order matches numeric order: "1.234" becomes 26 zeros
                    ' followed by "1234", which sorts after "999" padded the same way.
                    Dim DimSpaces As Integer = Numero1.Length
                    Numero1 = Space(30 - DimSpaces) & Numero1
                    Numero1 = Numero1.Replace(" ", "0")
                    ' The date is read as dd/MM/yyyy and reordered to yyyyMMdd, e.g. "05/03/2024"
                    ' with number "12" gives "20240305" followed by 28 zeros and "12"; a shorter
                    ' date string makes Substring throw, which the Catch reports.
                    Dim chiaveRow As String = DataFatt.Substring(6, 4) & DataFatt.Substring(3, 2) & DataFatt.Substring(0, 2) & Numero1
                    DGWLista.TextMatrix(CInt(ln), _counterSix) = chiaveRow
                Next
                ' The sort must run before the helper column is removed, because the column is the
                ' sort key.
                DGWLista.Sort(DGWLista.Columns(_counterSix), System.ComponentModel.ListSortDirection.Ascending)
                DGWLista.Columns.Remove(cWrk)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ordinamento Fiscale...")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the whole import, from building the query through the per-file import to the final
    ''' report and ordering.
    ''' </summary>
    Private Sub StartImport()
        Dim DataIniziale As DateTime
        Dim DataFinale As DateTime
        DataIniziale = DateTimePickerStart.Value
        DataFinale = DateTimePickerEnd.Value
        ' An inverted range is corrected by moving the end date up to the start date, and the
        ' picker is updated so the screen matches the range used.
        If DataIniziale > DataFinale Then
            DataFinale = DataIniziale
            DateTimePickerEnd.Value = DataFinale
        End If

        ' The grid is cleared and hidden while it fills, and the counters are reset, so each run
        ' starts from an empty list.
        RB_DataRicezione.Visible = False
        RB_DataDoc.Checked = True
        ConfigureImportGrid("")
        ResetCountProgr()
        DGWLista.Visible = False
        DGWLista.Refresh()
        ' Both opens return nonzero on success; the main area is opened only after the alternate
        ' area has opened and its order has been set.
        If Global.Data.BatchRunner.OpenAltFileWithRetry("") <> 0 Then
            sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30350)))
            If Global.Data.BatchRunner.OpenFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then
                Dim FiltroPAIVA As String = txtFiltroPartitaIVA.Text.Trim.ToUpper
                Dim Registro As String = "Registro_Salva"
                ' Later radio buttons override earlier ones; if none of the three is checked,
                ' "Registro_Salva" is used.
                If RBRegSel2.Checked = True Then
                    Registro = "Registro_PI"
                End If
                If RBRegSel3.Checked = True Then
                    Registro = "Registro_IVA"
                End If
                If RBRegSel4.Checked = True Then
                    Registro = "Registro_DIF"
                End If
                _counterSeven = CInt(Val(Registro))
                ' The outcome filter is built inside "((...))": both boxes ticked leaves the group
                ' empty, RC alone adds an equality test, and the blank option adds inequality
                ' tests against RC, NC and MC.
                Dim q As String = "q=*.XML .NAME " & Registro & " .AND. (("
                If chkEsitoRCNMC.Checked And chkEsitoBlank.Checked Then
                    q = q & ")) "
                Else
                    If chkEsitoRCNMC.Checked Then
                        q = q & "(Esito=#RC#)"
                    End If
                    If chkEsitoBlank.Checked Then
                        q = q & "(Esito#RC#or.Esito#NC#or.Esito#MC#)))"
                    Else
                        q = q & "))"
                    End If
                End If
                Dim strChiaveRicerca As String = ""
                ' If neither accounting box is ticked, "not posted" is forced on; with both ticked
                ' no CO filter is added, otherwise exactly one of the two conditions is appended.
                If chkShowContabilizzati.Checked = False And chkFiltroNoContabilizzati.Checked = False Then
                    chkFiltroNoContabilizzati.Checked = True
                End If
                If chkShowContabilizzati.Checked = True And chkFiltroNoContabilizzati.Checked = True Then
                    strChiaveRicerca = ""
                Else
                    If chkShowContabilizzati.Checked = True Then
                        strChiaveRicerca = ".AND.Esito=#CO#"
                    End If
                    If chkFiltroNoContabilizzati.Checked = True Then
                        strChiaveRicerca = ".AND.Esito#CO#"
                    End If
                End If
                q = q & strChiaveRicerca
                ' Dates become yyyyMMdd strings, so the query compares them as text, e.g. 5 March
                ' 2024 becomes "20240305".
                Dim gg1 As String = DataIniziale.Year.ToString("0000") & DataIniziale.Month.ToString("00") & DataIniziale.Day.ToString("00")
                Dim gg2 As String = DataFinale.Year.ToString("0000") & DataFinale.Month.ToString("00") & DataFinale.Day.ToString("00")
                q = q & ".AND.Stringa10('YYYYMMDD',DataDoc)>='" & gg1 & "'"
                q = q & ".AND.Stringa10('YYYYMMDD',DataDoc)<='" & gg2 & "'"

                ' The loop runs only when the query reports matching records.
                Dim RecCount As Integer = sx_Query(q)
                Dim RC As Integer = sx_QueryRecCount()
                If RC > 0 Then
                    sx_GoTop()
                    Dim n_file As Long = 0
                    ' Each pass reads the current record, so it must reselect the main area,
                    ' because the seek below switches to the alternate area.
                    While True
                        'Questa selezione Area Fatture sarà sempre pronto alla ricerca nella testata Fattura (Area DOCTEST)
                        sx_Select(CShort(Global.Data.BatchRunner.UseStatus))
                        If sx_Eof() <> 0 Then
                            Exit While
                        End If
                        Dim IdDoc As String = sx_GetString("Iddoc").TrimEnd
                        Dim RegistroDoc As String = sx_GetString(Resources2.StringTable.GetString2(870062)).TrimEnd
                        Dim xmlFIleName As String = sx_GetString("xmlFile").TrimEnd
                        Dim DataDoc As String = sx_GetString("DataDoc").TrimEnd
                        Dim RagSoc_Account As String = sx_GetString(Resources2.StringTable.GetString2(59848)).TrimEnd
                        Dim PartitaIVA_Account As String = sx_GetString("partitaiva_account").TrimEnd
                        Dim TipoDoc As String = sx_GetString("TipoDoc").TrimEnd
                        Dim Esito As String = sx_GetString(Resources2.StringTable.GetString2(849686)).TrimEnd
                        Dim Registro_IVA As String = sx_GetString(Resources2.StringTable.GetString2(490636)).TrimEnd
                        Dim ClienteCode_Account As String = ""
                        ' Only the numeric group of TipoDoc is kept; it becomes a path segment
                        ' below.
                        TipoDoc = AmountTools.AppHelpers.ExtractNumericGroup(TipoDoc).Trim

                        sx_Select(CShort(Global.Data.BatchRunner.AltUseStatus))
                        'Cerca il Codice fattura tramite il test
                        sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(190076)))
                        ' The seek key joins the IVA register, the upper-cased file name and the
                        ' document id; a blank id skips the seek, and on a miss the values from
                        ' the main record stay in use.
                        Dim buildSeek As String = Registro_IVA & xmlFIleName.ToUpper & IdDoc
                        If IdDoc.Trim <> "" AndAlso sx_Seek(buildSeek) <> 0 Then
                            'Primo recupero: dati dal cliente
                            ClienteCode_Account = sx_GetString("Numeroreg_Account").Trim
                            PartitaIVA_Account = sx_GetString("partitaiva_account").Trim
                        End If

                        sx_Select(CShort(Global.Data.BatchRunner.UseStatus))
                        'Recupera QUI attraverso la condizione il Path del file.
                        'Sempre qui metti anche il test della condizione
                        Dim clsXML_Path As String = ""
                        Dim NumeroDoc As String
                        ' The default path is built under the application's base folder from the
                        ' register, the type and the bare file name; the stored path replaces it
                        ' only if it has a folder, contains the same segment and exists on disk.
                        If xmlFIleName <> "" Then
                            Dim WrkDirectoryXML As String = Path.GetDirectoryName(xmlFIleName)

                            clsXML_Path = SessionState.AppState.ShipToAddress & Resources2.StringTable.GetString2(113250) & Registro & Resources2.StringTable.GetString2(37208) & TipoDoc & Path.GetFileName(xmlFIleName)
                            Dim WrkDirectoryXMLInUso As String = Path.GetDirectoryName(clsXML_Path)
                            If WrkDirectoryXML.Trim <> "" AndAlso xmlFIleName.Contains(Resources2.StringTable.GetString2(37208)) AndAlso File.Exists(xmlFIleName) Then
                                clsXML_Path = xmlFIleName
                            End If

                        End If
                        NumeroDoc = ""

                        ' A missing date is read from the first body of the XML, either ordinary
                        ' or simplified, and written back to the record; if the read fails, the
                        ' empty value is written.
                        If DataDoc = "" Then
                            'se è vuota lo carico dal file nuovamente!
                            Dim clsFTE_Z As New clsFTE_XML
                            Dim suEsito As String = clsFTE_Z.ReadXML(clsXML_Path, False)
                            If suEsito = "" Then
                                If clsFTE_Z.IsFatturaOrdinaria = True Then
                                    DataDoc = clsFTE_Z.FTE_ORD.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.Data
                                    NumeroDoc = clsFTE_Z.FTE_ORD.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.Numero
                                End If
                                If clsFTE_Z.IsFatturaSemplificata = True Then
                                    DataDoc = clsFTE_Z.FTE_SEMP.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.Data
                                    NumeroDoc = clsFTE_Z.FTE_SEMP.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.Numero
                                End If
                            End If
                            sx_Select(CShort(Global.Data.BatchRunner.UseStatus))
                            sx_Replace("DataDoc", 1024S, ApolloFormatting.ByteConverter.ToDefaultBytes(DataDoc))
                        End If

                        If IsDate(DataDoc) = True Then
                            ' Parsed by position as dd/MM/yyyy after IsDate accepts it, and then
                            ' checked again against the chosen range.
                            Dim DataTESTFattura As Date = New Date(CInt(DataDoc.Substring(6, 4)), CInt(DataDoc.Substring(3, 2)), CInt(DataDoc.Substring(0, 2)))
                            If DataTESTFattura >= DataIniziale.Date And DataTESTFattura <= DataFinale Then
                                If File.Exists(clsXML_Path) = True Then
                                    n_file = n_file + 1
                                    Dim strPath As String = ""
                                    Dim CliRagSoc As String = ""
                                    Dim RagSoc As String = RagSoc_Account
                                    ' n_file counts only files that exist and is passed with the
                                    ' total RC so that ImportaXML can track progress.
                                    ImportaXML(RegistroDoc, ClienteCode_Account, RagSoc, FiltroPAIVA, clsXML_Path, strPath, CliRagSoc, n_file, RC, PartitaIVA_Account)
                                Else
                                    'mando errore!
                                    Dim es As MsgBoxResult = MsgBox("File XML non trovato: " & clsXML_Path, MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, "Errore")
                                    ' A missing file asks the user; Cancel stops the whole loop,
                                    ' and OK moves on to the next record.
                                    If es = MsgBoxResult.Cancel Then
                                        Exit While
                                    End If
                                End If
                            End If
                        End If

                        ' The stop flag is checked once per record, after that record has been
                        ' handled.
                        If pubIsStopTasks = True Then Exit While
                        sx_Skip(1)
                    End While
                End If
                ' The areas are closed before the report is built; a stopped run shows no report.
                sx_CloseAll()
                If pubIsStopTasks = False Then
                    Dim s_word As String = BuildImportReport()
                    lblMessaggioResult.Visible = False
                    ' The count label is shown only when the report does not contain the given
                    ' marker text.
                    If s_word.Contains(Resources2.StringTable.GetString2(210540)) = False Then
                        lblMessaggioResult.Text = "Terminato: " & Val(AmountTools.AppHelpers.FormatNumber(s_word)).ToString(Resources2.StringTable.GetString2(360), CultureInfo.InvariantCulture)
                        lblMessaggioResult.Visible = True
                    End If
                End If
            End If
            ' Runs whenever the alternate area opened, including the path where the main file
            ' failed to open.
            sx_CloseAll()
        End If

        ' Fiscal ordering runs after every attempt, even a stopped or failed one, and only then is
        ' the grid shown again.
        OrdinamentoFiscale()
        PanelProgressBar.Visible = False
        DGWLista.Visible = True
        DGWLista.Refresh()
        DGWLista.PerformLayout()
    End Sub

End Class
End Namespace
