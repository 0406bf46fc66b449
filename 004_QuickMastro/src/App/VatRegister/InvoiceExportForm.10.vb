' Drives the row-level actions of a VAT-register grid form. A context-menu handler takes the
' current grid row and sends it to one action, matched by the clicked item's caption.
' ValidateInvoiceFileAsync finds an invoice's stored XML file and converts it to PDF.
' GenerateXmlFilesAsync builds XML invoice files either for one row or, in cumulative mode, for
' every flagged row, reporting results in a results dialog. Both XML paths hide this form while
' child dialogs run, then reload the grid through LoadRegistroIva so the grid shows what they
' changed.
Imports System.IO
Imports QuickMastro
Imports AmountTools
Imports Resources2

Namespace App.VatRegister
Partial Friend Class InvoiceExportForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Every command needs a current cell, because the row index is taken from it and passed to the
    ''' action. Commands are recognised by caption text, not by menu item identity.
    ''' </summary>
    Private Async Sub ContextMenuItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        '--------------------------------------------------------------------------
        'ESECUZIONE DI UN COMANDO DI GESTIONE MENU CONTESTUALE
        '--------------------------------------------------------------------------
        Me.ContextMenuStripAzioni.Visible = False

        If CType(Me.gridRegIVA, DataGridView).CurrentCell Is Nothing Then
            Return
        End If
        ' The same row index is used by all the actions below and by the fallback message.
        Dim myRow As Integer = CType(Me.gridRegIVA, DataGridView).CurrentCell.RowIndex

        ' The caption is trimmed and upper-cased before matching. Each test uses Contains and the
        ' first match returns, so if one caption held another's text, the earlier test would win
        ' and the order of these blocks would matter.
        Dim myCmd As String = e.ClickedItem.Text.Trim.ToUpper

        If myCmd.Contains(StringTable.GetString2(1348150)) Then
            ' The three RunExport calls differ only in their two Boolean flags: (False, False),
            ' (True, False) and (False, True).
            Me.RunExport(False, False, myRow)

            Return
        End If

        If myCmd.Contains(StringTable.GetString2(132118)) Then
            Me.RunExport(True, False, myRow)

            Return
        End If

        If myCmd.Contains(StringTable.GetString2(1348166)) Then
            Me.RunExport(False, True, myRow)

            Return
        End If

        If myCmd.Contains(StringTable.GetString2(1348178)) Then
            Me.CreateCreditNote(myRow)

            Return
        End If

        If myCmd.Contains(StringTable.GetString2(1348192)) Then
            Me.OpenLinkedDocument(myRow)

            Return
        End If

        If myCmd.Contains(StringTable.GetString2(1348212)) Then
            Me.SaveInvoiceCopy(myRow)

            Return
        End If

        If myCmd.Contains(StringTable.GetString2(1348232)) Then
            ' Passing the row index makes GenerateXmlFilesAsync take its single-row branch.
            ' Cumulative mode is off.
            Await Me.GenerateXmlFilesAsync(myRow, False)

            Return
        End If

        If myCmd.Contains(StringTable.GetString2(1348252)) Then
            ' The string returned by ValidateInvoiceFileAsync is discarded here; only its side
            ' effects (conversion or message) count.
            Await Me.ValidateInvoiceFileAsync(myRow)

            Return
        End If

        ' Any caption that matches none of the tests ends here. The message shows the clicked
        ' caption plus the values of cells 3 and 4 of the selected row.
        MessageBox.Show(StringTable.GetString2(1348290) & e.ClickedItem.Text + StringTable.GetString2(1866) + CType(Me.gridRegIVA, DataGridView).Rows(myRow).Cells(3).Value + StringTable.GetString2(2238) + StringTable.GetString2(2238) + CType(Me.gridRegIVA, DataGridView).Rows(myRow).Cells(4).Value)

    End Sub

    ''' <summary>
    ''' Looks up the invoice whose number is in column 4, within the register held in ActionMode2,
    ''' through a frm_FT_CREA_XML_15 instance. Conversion to PDF runs only when the lookup reports a
    ''' load and the path left in txtURLFile exists on disk. Otherwise an information box is shown.
    ''' The returned string is Nothing on both paths.
    ''' </summary>
    Async Function ValidateInvoiceFileAsync(ByVal myRow As Integer) As Task(Of String)
        '-----------------------------------------------------------------------------
        'CERCO DEFINITIVAMENTE SE ESISTE IL FILE DI FATTURA DA CONVERTIRE IN PDF
        '-----------------------------------------------------------------------------

        Dim myNumDoc As String = Trim(Me.gridRegIVA.TextMatrix(myRow, 1))
        Dim myNumFatt As String = Trim(Me.gridRegIVA.TextMatrix(myRow, 4))

        ' The XML form is used only as a lookup helper here and is never shown. Its invoice number
        ' and register must be set before SeekFattura is called.
        Dim myFattura15 As New frm_FT_CREA_XML_15

        myFattura15.PubNumFattura = myNumFatt
        myFattura15.pubNUMREGISTRO = Me.ActionMode2

        Dim myHasLoad As Boolean = False

        ' myHasLoad starts False and is tested after the call, so a failed lookup leads to the
        ' message below.
        myFattura15.SeekFattura(myHasLoad)

        Dim myNomeFileXml As String = myFattura15.txtURLFile.Text

        ' Both conditions are needed: a successful lookup alone does not open the file if
        ' txtURLFile points to a missing path.
        If myHasLoad AndAlso File.Exists(myNomeFileXml) Then
            Await AppHelpers.ConvertXmlToPdfAsync(myNomeFileXml, StringTable.GetString2(26292))

            Return Nothing
        End If

        MsgBox(StringTable.GetString2(1348328), MsgBoxStyle.Information, StringTable.GetString2(1720))


    End Function

    ''' <summary>
    ''' With myDocuser below zero it works on the rows flagged with -1 in column 0. With myDocuser
    ''' zero or more it works on that single row only. Nothing happens unless ActionMode equals the
    ''' expected table string. The cumulative branch loops over every flagged row and ends in a
    ''' results dialog. Every other valid case falls through to single-document handling, which
    ''' needs exactly one target row.
    ''' </summary>
    Private Async Function GenerateXmlFilesAsync(Optional myDocuser As Integer = -1, Optional myisCumulativa As Boolean = False) As Task
        '-----------------------------------------------------------------------------
        'GESTIONE BARRA CARICAMENTO
        '-----------------------------------------------------------------------------
        Dim myfrm As New ProgressDialogs.ProgressForm

        If Me.ActionMode = StringTable.GetString2(54278) Then

          ' With no data rows and no explicit row, there is nothing to generate.
          If Me.gridRegIVA.RowCount - 1 < 0 And myDocuser < 0 Then
                MsgBox(StringTable.GetString2(924774), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Return
          End If

            Dim myNumDoc As Integer = 0
            Dim LastNumDoc As Integer = -1
            Dim myignoraeffetti As Boolean = False
            Dim myNumRigaStart As Integer = 0
            Dim myNumRigaClient As Integer = 0
            ' By default the scan covers rows 0 to RowCount - 1. An explicit myDocuser narrows
            ' both ends to that row.
            Dim LastNumRigaStart As Integer = Me.gridRegIVA.RowCount - 1
            Dim myxx As Integer

            If myDocuser >= 0 Then
                myNumRigaClient = myDocuser
                LastNumRigaStart = myDocuser
            End If

            '-----------------------------------------------------------------------------
            'CALCOLO IL NUMERO DI FILE DA ANALIZZARE
            '-----------------------------------------------------------------------------
            If myDocuser < 0 Then
                ' This scan runs only in flagged-rows mode. It counts the flagged rows and
                ' remembers the last one in LastNumDoc, which becomes the target if exactly one
                ' row is flagged.
                For myxx = myNumRigaClient To LastNumRigaStart
                    If Val(Me.gridRegIVA.TextMatrix(myxx, 0)) = -1 Or myDocuser >= 0 Then
                        myNumDoc += 1
                        LastNumDoc = myxx
                        ' Grids with 21 or more columns keep the checked value in column 18;
                        ' narrower grids keep it in column 13. A non-blank value in any flagged
                        ' row sets myignoraeffetti, which later blocks cumulative generation.
                        If Me.gridRegIVA.Cols >= 21 Then
                            If Trim(Me.gridRegIVA.TextMatrix(myxx, 18)) <> "" Then
                                myignoraeffetti = True
                            End If
                        Else
                            If Trim(Me.gridRegIVA.TextMatrix(myxx, 13)) <> "" Then
                                myignoraeffetti = True
                            End If
                        End If
                        ' Counts flagged rows whose invoice number in column 4 equals the row
                        ' above. Row 0 has no row above, so rows 1 and 2 sharing a number give
                        ' myNumRigaStart = 1.
                        If myxx > 0 Then
                            Dim myOldNumFatt As String = Trim(Me.gridRegIVA.TextMatrix(myxx - 1, 4))
                            Dim myNuNumFatt As String = Trim(Me.gridRegIVA.TextMatrix(myxx, 4))
                            If myOldNumFatt = myNuNumFatt Then
                                myNumRigaStart += 1
                            End If
                        End If
                        ' A non-blank column 21 on a flagged row shows an information message with
                        ' that text. The scan then continues; it does not stop.
                        Dim myerricheck15 As String = Trim(Me.gridRegIVA.TextMatrix(myxx, 21))
                        If myerricheck15 <> "" Then
                            MsgBox(StringTable.GetString2(1348398) & myerricheck15, MsgBoxStyle.Information, StringTable.GetString2(1720))
                        End If
                    End If
                Next

                ' In cumulative mode, any flagged row sharing its column-4 invoice number with the
                ' row above cancels the whole run. The message includes that count.
                If myisCumulativa Then
                    If myNumRigaStart > 0 Then
                        MsgBox(StringTable.GetString2(937262) & Str(myNumRigaStart) & StringTable.GetString2(937312), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        Return
                    End If
                End If

                '-----------------------------------------------------------------------------
                'NUMERO DOCUMENTI DA GENERARE
                '-----------------------------------------------------------------------------
                If myNumDoc = 0 Then
                    ' No flagged rows means there is nothing to generate, in either mode.
                    MsgBox(StringTable.GetString2(924774), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    Return
                End If

                ' Cumulative generation over flagged rows. It is refused outright if any flagged
                ' row set myignoraeffetti during the scan.
                If myisCumulativa And myDocuser < 0 Then
                    If myignoraeffetti Then
                        MsgBox(StringTable.GetString2(937406), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        Return
                    Else


                        ' This form stays hidden until the loop finishes and the progress form
                        ' closes.
                        Me.Visible = False
                        Dim myFTRequest As New GridResultsDialog.ResultsForm


                        myFTRequest.Text = StringTable.GetString2(937558)
                        myfrm.labeltop.Text = StringTable.GetString2(937638)
                        myfrm.Text = StringTable.GetString2(230026)
                        myfrm.ProgressBar.Value = 1
                        myfrm.ProgressBar.Maximum = 100
                        ' The label shows the bar value as a percentage of its maximum. At value 1
                        ' of 100 it reads 1 followed by the table suffix.
                        myfrm.labelfondo.Text = Str(Int(myfrm.ProgressBar.Value / myfrm.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                        myfrm.Show()
                        myfrm.Refresh()

                        ' The progress base is RowCount - 2, matching the loop's last index. With
                        ' RowCount 12 it is 10.
                        Dim myTotRighe As Integer = Me.gridRegIVA.RowCount - 2
                        Dim myNumCount As Integer = 0
                        Dim myPercCount As Integer = 0
                        Dim myOldCount As Integer = 0
                        myFTRequest.Refresh()


                        For myxx = 0 To Me.gridRegIVA.RowCount - 2
                            myNumCount += 1
                            ' On the first row the condition is false (count 1, both percentages
                            ' 0), so the first update comes on row two. With a base of 10 that
                            ' gives 20%. The bar is redrawn only when the new value exceeds the
                            ' last shown value by more than 5. So for 10 rows the bar shows 20,
                            ' 30, 40 and so on, while small steps on large grids are skipped.
                            If myNumCount > 1 Or myOldCount <> myPercCount Then
                                myPercCount = Int((myNumCount / myTotRighe) * 100)
                                If myPercCount = 0 Then
                                    myPercCount = 1
                                End If
                                If myPercCount > 100 Then
                                    myPercCount = 100
                                End If
                                If myPercCount > myOldCount + 5 Then
                                    myfrm.ProgressBar.Value = myPercCount
                                    myfrm.labelfondo.Text = Str(Int(myfrm.ProgressBar.Value / myfrm.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                                    myfrm.Show()
                                    myfrm.Refresh()
                                    myOldCount = myPercCount
                                End If
                            End If

                            ' Only flagged rows produce a document. Unflagged rows still advance
                            ' the progress count.
                            If Val(Me.gridRegIVA.TextMatrix(myxx, 0)) = -1 Then

                                myNumDoc += 1
                                LastNumDoc = myxx

                                Dim mystring1521 As String = ""

                                '-------------------------------------------------------------
                                'GESTIONE CREAZIONE XML PER UN DOCUMENTO
                                '-------------------------------------------------------------
                                Dim myFattura15 As New frm_FT_CREA_XML_15
                                ' A fresh helper form is created and reset for each row, so no key
                                ' from the previous invoice carries over.
                                myFattura15.ResetForm()
                                '-------------------------------------------------------------
                                'PERFEZIONO LA CHIAVE PER ESTRAPOLARE IL FILE PIU' ADATTO
                                '-------------------------------------------------------------
                                myFattura15.PubNumUnivFTXML = Me.gridRegIVA.TextMatrix(LastNumDoc, Me.SearchColumn)
                                myFattura15.PubNumFattura = Me.gridRegIVA.TextMatrix(LastNumDoc, 4)
                                myFattura15.pubNUMREGISTRO = Me.ActionMode2
                                '-------------------------------------------------------------
                                'La fattura è di tipo Semplificata???
                                '-------------------------------------------------------------
                                If Me.gridRegIVA.TextMatrix(LastNumDoc, 35).Trim = StringTable.GetString2(106) Then
                                    myFattura15.pubIsSemplificata = True
                                End If
                                ' CreazioneMassiva returns a status text that is split on a
                                ' separator below, one result line per piece.
                                mystring1521 = myFattura15.CreazioneMassiva("")

                                Dim arrStatus() As String = Split(mystring1521, StringTable.GetString2(2238))
                                ' Result lines are added only when the split gives at least two
                                ' pieces. A status with no separator adds nothing. Blank pieces
                                ' are skipped.
                                If UBound(arrStatus) > 0 Then
                                    For myyy As Integer = 0 To UBound(arrStatus)
                                        If Trim(arrStatus(myyy)) <> "" Then
                                            myFTRequest.AddResultLine(arrStatus(myyy), False)

                                        End If
                                    Next
                                End If
                            End If

                        Next


                        '-------------------------------------------------------------
                        'CHIUDO BARRA CARICAMENTO
                        '-------------------------------------------------------------
                        myfrm.Close()
                        ' The progress form is closed and this form restored before the modal
                        ' results dialog opens.
                        Me.Visible = True
                        '-------------------------------------------------------------
                        'APRO IL DIALOGO RICHIESTE ESPORTAZIONE DI DOCUMENTI
                        '-------------------------------------------------------------
                        myFTRequest.SetNameColumnWidth(1000)
                        ' The grid is reloaded only after the results dialog is closed, and the
                        ' method then returns without reaching the single-document code.
                        myFTRequest.ShowDialog()
                        '-----------------------------------------------------------------------------
                        'REINIZIALIZZO LA GRIGLIA
                        '-----------------------------------------------------------------------------
                        LoadRegistroIva(Me.ActionMode)

                        Return
                    End If
                    End If
            Else
                '-----------------------------------------------------------------------------
                'CASO GENERICA RIGA
                '-----------------------------------------------------------------------------
                myNumDoc = 1
                ' An explicit row always counts as one document, whatever its column-0 flag.
                LastNumDoc = myDocuser
            End If


            Dim myFunc As New DateFormatter
            '-----------------------------------------------------------------------------
            'CASO SINGOLO DOCUMENTO
            '-----------------------------------------------------------------------------

            If myNumDoc > 1 Then
                ' Single-document handling needs exactly one target. In flagged mode without
                ' cumulative, two or more flagged rows stop here.
                MsgBox(StringTable.GetString2(937710), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Return
            End If

            ' LastNumDoc stays -1 only if no row was chosen, in which case nothing is opened.
            If LastNumDoc > -1 Then
                Me.Visible = False
                Dim myDataDoc As String = Me.gridRegIVA.TextMatrix(LastNumDoc, 1)
                ' myGG is the day count from 1 February 2015 to the document date in column 1. It
                ' is negative for earlier documents. For example, 15 January 2015 gives -17.
                Dim myGG As Long = DateDiff(DateInterval.Day, #2/1/2015#, CDate(myDataDoc))
                Dim myOggi As String = (myFunc.Format(Today, StringTable.GetString2(1114)))
                ' The year is read from characters 7–10 and the month from 4–5 of today's
                ' formatted date. For a date laid out as 15/03/2024 this gives year 2024 and month
                ' 3.
                Dim myAnno As Integer = Val(Mid(myOggi, 7, 4))
                Dim myMese As Integer = Val(Mid(myOggi, 4, 2))

                ' An older document is questioned only when today is after January 2015. Answering
                ' No restores this form and cancels. Answering Yes continues with myGG forced
                ' positive.
                If myGG < 0 And (myAnno > 2015 Or (myAnno = 2015 And myMese > 1)) Then
                    If MsgBox(StringTable.GetString2(937948), MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = vbYes Then
                        myGG = 1
                    Else
                        Me.Visible = True
                        Return
                    End If

                End If
                '------------------------------------------------------------
                'GESTIONE DEFINITIVA DEL SINGOLO DOCUMENTO
                '------------------------------------------------------------
                Dim myFattura15 As New frm_FT_CREA_XML_15
                myFattura15.PubNumUnivFTXML = Me.gridRegIVA.TextMatrix(LastNumDoc, Me.SearchColumn)
                myFattura15.PubNumFattura = Me.gridRegIVA.TextMatrix(LastNumDoc, 4)
                myFattura15.pubNUMREGISTRO = Me.ActionMode2
                '-------------------------------------------------------------
                'La fattura è di tipo Semplificata???
                '-------------------------------------------------------------
                If Me.gridRegIVA.TextMatrix(LastNumDoc, 35).Trim = StringTable.GetString2(106) Then
                    myFattura15.pubIsSemplificata = True
                End If

                ' LoadFattura fills the helper form, including pubIsCumulativa and pubNomeFileXML.
                ' Both are read next, so this call must come before them.
                myFattura15.LoadFattura(False, True)

                '-------------------------------------------------------------
                'CASO CUMULATIVA
                '-------------------------------------------------------------
                If myFattura15.pubIsCumulativa Then
                    ' Cumulative invoices are not edited in the XML form. Their already produced
                    ' file is opened for viewing instead.
                    Dim myFileXml As String = myFattura15.pubNomeFileXML


                    ' Only file names ending in one of two table-defined endings are shown. Any
                    ' other name skips the viewer, and the method goes straight to the grid
                    ' reload.
                    If myFileXml.ToUpper.EndsWith(StringTable.GetString2(246452)) Or myFileXml.ToUpper.EndsWith(StringTable.GetString2(2000)) Then
                        '-------------------------------------------------------------------------------------------
                        'Gestione del file XML presente nella cartella di destinazione
                        '-------------------------------------------------------------------------------------------
                        Dim myfrmShowXML As New frm_ShowXML
                        myfrmShowXML.pub_xml_filename = myFileXml



                        ' The viewer is shown only when LoadXml reports success. Its title gets a
                        ' table-defined suffix first.
                        If Await myfrmShowXML.LoadXml(StringTable.GetString2(26292)) Then
                            myfrmShowXML.Text += StringTable.GetString2(1348552)
                            myfrmShowXML.ShowDialog()
                        End If

                    End If
                Else
                    '-------------------------------------------------------------------------------------------
                    'Gestione dei semplici file XML
                    '-------------------------------------------------------------------------------------------
                    myFattura15.ShowDialog()
                End If

                '-------------------------------------------------------------------------------------------
                'Rinfresco la griglia
                '-------------------------------------------------------------------------------------------
                Me.Visible = True
                ' Runs after both the cumulative and the plain path, so the grid reflects whatever
                ' the dialogs changed.
                Me.LoadRegistroIva(Me.ActionMode)

            End If

        End If

    End Function

End Class
End Namespace
