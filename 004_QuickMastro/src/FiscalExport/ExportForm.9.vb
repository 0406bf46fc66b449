' Provides three button handlers on the fiscal export form: save the register grid as a PDF, print
' it, and hide the rows whose movement date falls outside the chosen period. The PDF and print
' handlers follow the same order: run a batch, move to the first record through the Apollo API,
' read the company fields, close the table, then build header text from those fields. Both hide
' grid columns 0, 22 and 9 before output and unhide them afterwards on flexRegistro. The date
' filter works on the same flexRegistro grid that the other two handlers output.
Imports Data
Imports AmountTools
Imports CsvSupport
Imports SessionState
Imports QuickMastro

Namespace FiscalExport
Partial Friend Class ExportForm
    Inherits Form

    Private Sub ExportGridToFile(ByVal a As System.Object, ByVal c As System.EventArgs) Handles cmdPDF.Click
        Dim RagioneSociale As String
        Dim IndirizzoAzienda As String
        Dim SiglaProvinciaAzienda As String
        Dim CAPAzienda As String
        Dim LocalitaAzienda As String
        Dim PartitaIvaAzienda As String
        Dim SIAAzienda As String
        Dim FormaGiuridica As String
        Dim InfoAggiuntivaAzienda As String
        Dim HeaderRight As String

        ' The batch runs first, then the cursor moves to record 1 so that every sx_GetString call
        ' below reads the same record; sx_Close comes only after the last field is read.
        BatchRunner.RunUnorderedBatch("", True)
        Apollo.ApolloAPI.sx_Go(1)
        RagioneSociale = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79050)).Trim
        IndirizzoAzienda = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104080)).Trim
        LocalitaAzienda = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104088)).Trim 'Localita
        SiglaProvinciaAzienda = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104096)).Trim 'Sigla Provincia
        CAPAzienda = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104104)).Trim 'CAP
        PartitaIvaAzienda = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104112)).Trim 'Partita Iva
        SIAAzienda = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104120)).Trim
        FormaGiuridica = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104130)).Trim
        InfoAggiuntivaAzienda = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104140)).Trim
        Apollo.ApolloAPI.sx_Close()

        ' Each part is joined to the next with string-table separators; an empty field still
        ' leaves its separators in the text.
        HeaderRight = Resources2.StringTable.GetString2(104150) & LocalitaAzienda & Resources2.StringTable.GetString2(104164) & IndirizzoAzienda & Resources2.StringTable.GetString2(59918) & SiglaProvinciaAzienda & Resources2.StringTable.GetString2(480) & CAPAzienda & Resources2.StringTable.GetString2(480) & PartitaIvaAzienda

        Dim NumPages As String = ""
        Dim Orientation As Integer = 1
        Dim FooterRight As String = ""
        Dim Title As String = ""
        Dim FooterMiddle As String = ""
        Dim HeaderLeft123 As String = ""
        Dim FooterLeft As String = ""
        HeaderLeft123 = Resources2.StringTable.GetString2(104234) & IndirizzoAzienda & "Magazzino:" & LocalitaAzienda & Resources2.StringTable.GetString2(59918) & Trim(SiglaProvinciaAzienda) & Resources2.StringTable.GetString2(480) & CAPAzienda
        Title = Me.Text & " su data scarico: "

        Dim AnnoStampa As String = ""
        ' Takes characters 7 to 10 of CurrencyCode and appends one more string-table piece; a code
        ' shorter than 7 characters gives an empty Mid result.
        AnnoStampa = Mid(AppState.CurrencyCode, 7, 4) & Resources2.StringTable.GetString2(666)

        ' From here HeaderLeft123 holds the same text as HeaderRight, and this is the value handed
        ' to the export call.
        HeaderLeft123 = HeaderRight
        Dim TestataLeft As String

        Dim TestataMagazzinoRiga1 As String = ""
        Dim TestataMagazzinoRiga2 As String = ""
        If LocalitaAzienda.Trim <> "" Then
            TestataMagazzinoRiga1 = "Magazzino:" & LocalitaAzienda
        End If
        If IndirizzoAzienda.Trim <> "" Then
            TestataMagazzinoRiga2 = " " & IndirizzoAzienda
        End If
        ' The address part comes before the "Magazzino:" part on the second line, and each part is
        ' left out when its field is blank.
        TestataLeft = RagioneSociale & Environment.NewLine & TestataMagazzinoRiga2 & TestataMagazzinoRiga1 & Resources2.StringTable.GetString2(59918) & Trim(SiglaProvinciaAzienda) & Resources2.StringTable.GetString2(480) & CAPAzienda

        Dim FileName As String = ""
        Dim dlgSave As New SaveFileDialog
        ' The default file name is the location name plus characters 1-2, 4-5 and 7-10 of the
        ' current date-time text, so a text shaped like "12/34/5678 ..." gives "12345678".
        dlgSave.FileName = AppState.LocationName & " da " & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)

        dlgSave.Filter = "PDF files (*.pdf)|*.pdf"
        dlgSave.Title = "Salvataggio in PDF"

        ' Any later error moves on to the next statement, so the three hidden columns are still
        ' made visible again even if the dialog or the export fails.
        On Error Resume Next
        Dim DialogResponse As DialogResult = dlgSave.ShowDialog()
        ' Output only happens when the user confirms and the chosen name is not blank.
        If DialogResponse = Windows.Forms.DialogResult.OK And dlgSave.FileName.Trim <> "" Then
            flexRegistro.ColHidden(0) = True
            flexRegistro.ColHidden(22) = True
            flexRegistro.ColHidden(9) = True
            ' The viewer is offered only when the export returns True; the columns are restored
            ' either way.
            If ExcelExport.ExportGridToFile(dlgSave.FileName, flexRegistro, True, TestataLeft, Title, FileName, HeaderLeft123, FooterMiddle, FooterLeft, True, 0, AnnoStampa, True, -1, 0) = True Then
                Dim DialogResponse2 As MsgBoxResult = MsgBox("Stampa effettuata, visualizza la stampa ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Attenzione")
                If DialogResponse2 = MsgBoxResult.Yes Then
                    AppHelpers.OpenFileExternally(dlgSave.FileName, "")
                End If
            End If
            flexRegistro.ColHidden(0) = False
            flexRegistro.ColHidden(22) = False
            flexRegistro.ColHidden(9) = False
        End If

    End Sub


    Private Sub PrintGrid(ByVal a As System.Object, ByVal c As System.EventArgs) Handles cmdPrint.Click

        ' The grid is printed from a clone, so the width changes below never reach the on-screen
        ' grid.
        Dim tabellaTMP As New UC_FLEXGRID.UC_DataGridView

        tabellaTMP.Clone(flexRegistro)
        tabellaTMP.ColHidden(0) = True
        tabellaTMP.ColHidden(22) = True
        tabellaTMP.ColHidden(9) = True

        With tabellaTMP
            ' Each column keeps three quarters of its width; the product is assigned to an
            ' Integer, so 200 becomes 150 and 101 becomes 76 after rounding.
            For Col = 0 To tabellaTMP.ColumCount - 1
                Dim tmpWidth As Integer = tabellaTMP.ColWidth(Col) * 0.75
                tabellaTMP.ColWidth(Col) = tmpWidth
            Next
        End With

        Dim RagioneSociale As String
        Dim IndirizzoAzienda As String
        Dim SiglaProvinciaAzienda As String
        Dim CAPAzienda As String
        Dim LocalitaAzienda As String
        Dim PartitaIvaAzienda As String
        Dim CodiceFiscaleAzienda As String
        Dim SIAAzienda As String
        Dim FormaGiuridica As String
        Dim InfoAggiuntivaAzienda As String
        Dim HeaderRight As String

        BatchRunner.RunUnorderedBatch("", True)
        Apollo.ApolloAPI.sx_Go(1)
        RagioneSociale = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79050)).Trim
        IndirizzoAzienda = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104080)).Trim
        LocalitaAzienda = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104088)).Trim 'Localita
        SiglaProvinciaAzienda = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104096)).Trim 'Sigla Provincia
        CAPAzienda = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104104)).Trim 'CAP
        PartitaIvaAzienda = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104112)).Trim 'Partita Iva
        ' Unlike the PDF handler, this one also reads a fiscal-code field, which is added to the
        ' header, the left header and the left footer text.
        CodiceFiscaleAzienda = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94020)).Trim
        SIAAzienda = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104120)).Trim
        FormaGiuridica = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104130)).Trim
        InfoAggiuntivaAzienda = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104140)).Trim
        Apollo.ApolloAPI.sx_Close()

        HeaderRight = Resources2.StringTable.GetString2(104150) & LocalitaAzienda & Resources2.StringTable.GetString2(104164) & IndirizzoAzienda & Resources2.StringTable.GetString2(59918) & SiglaProvinciaAzienda & Resources2.StringTable.GetString2(480) & CodiceFiscaleAzienda & Resources2.StringTable.GetString2(59918) & CAPAzienda & Resources2.StringTable.GetString2(480) & PartitaIvaAzienda

        Dim FooterInfo As String = ""
        If FormaGiuridica <> "" Then
        Else
            FooterInfo = ""
        End If

        Dim headerOK As Boolean = True
        Dim NumPages As Integer = 0
        Dim HeaderLeft As String = ""
        Dim HeaderMiddle As String = ""
        Dim FooterMiddle As String = ""
        Dim FooterLeft As String = ""
        Dim FooterRight As String = ""

        FooterLeft = Resources2.StringTable.GetString2(104234) & IndirizzoAzienda & "Magazzino:" & LocalitaAzienda & Resources2.StringTable.GetString2(59918) & Trim(SiglaProvinciaAzienda) & Resources2.StringTable.GetString2(480) & CodiceFiscaleAzienda & Resources2.StringTable.GetString2(59918) & CAPAzienda & Resources2.StringTable.GetString2(480) & PartitaIvaAzienda

        HeaderMiddle = Resources2.StringTable.GetString2(252580)

        Dim AnnoStampa As String = ""
        ' Characters 7 to 10 of CurrencyCode are passed to the print class, here without the extra
        ' string-table piece the PDF handler appends.
        AnnoStampa = Mid(AppState.CurrencyCode, 7, 4)
        ' The left footer built above is replaced by FooterInfo, so what reaches pubFooterLeft is
        ' FooterInfo's value.
        FooterLeft = FooterInfo

        ' The header flag, page count and the extracted text go in through the constructor; the
        ' header, footer and page-number settings are assigned as properties before Print is
        ' called.
        Dim tmpObj As New QuickMastro.ClassPrintGriglia(tabellaTMP, headerOK, Nothing, NumPages, AnnoStampa)
        With tmpObj
            Dim TestataMagazzinoRiga1 As String = ""
            Dim TestataMagazzinoRiga2 As String = ""
            If LocalitaAzienda.Trim <> "" Then TestataMagazzinoRiga1 = "Magazzino:" & LocalitaAzienda
            If IndirizzoAzienda.Trim <> "" Then TestataMagazzinoRiga2 = " " & IndirizzoAzienda
            .pubHeaderLeft = RagioneSociale & Environment.NewLine & TestataMagazzinoRiga2 & TestataMagazzinoRiga1 & Resources2.StringTable.GetString2(59918) & Trim(SiglaProvinciaAzienda) & Resources2.StringTable.GetString2(480) & CodiceFiscaleAzienda & Resources2.StringTable.GetString2(59918) & CAPAzienda & Resources2.StringTable.GetString2(480) & PartitaIvaAzienda
            .pubShowNumPage_TopRight = True
            .pubShowNumPage_BottomRight = False
            .pubHeaderMiddle = HeaderMiddle
            .pubFooterMiddle = FooterMiddle
            .pubFooterLeft = FooterLeft
            .pubFooterRight = FooterRight
            ' Page numbers start at 1 and appear only at the top right.
            .pubNumPageStartAt = 1
            .Print(True)
        End With

        flexRegistro.ColHidden(0) = False
        flexRegistro.ColHidden(22) = False
        flexRegistro.ColHidden(9) = False

        ' After printing, the form is repainted.
        Dim myform = Me
        myform.Refresh()

    End Sub


    Private Sub FilterRowsByDate(ByVal a As System.Object, ByVal c As System.EventArgs) Handles btnHideFuoriPeriodo.Click

        Dim i As Integer
        Dim data_mov As Date
        ' Both bounds come from the masked text boxes and are converted outside the per-row Try,
        ' so a bound that cannot be read as a date is not handled by the row loop's catch.
        Dim data_ini As Date = mskData1.Text
        Dim data_fin As Date = mskData2.Text
        Dim x As Integer = 0
        With flexRegistro
            If .RowCount > 0 Then
                For i = 0 To .RowCount - 1
                    Try
                        ' Column 2 must also convert to a date; if it or column 6 fails, the catch
                        ' skips the row and its hidden state stays as it was.
                        Dim datashow As Date = .TextMatrix(i, 2)
                        data_mov = .TextMatrix(i, 6)
                        ' Both ends are inclusive: a movement dated exactly on either bound stays
                        ' visible.
                        If data_mov >= data_ini AndAlso data_mov <= data_fin Then
                            .RowHidden(i) = False
                            x += 1
                        Else
                            ' A hidden row also gets "false" written into column 0; showing a row
                            ' does not write column 0 back.
                            .TextMatrix(i, 0) = "false"
                            .RowHidden(i) = True
                        End If
                    Catch ex As Exception

                    End Try
                Next
            End If
        End With

        ' x counts only rows shown by this pass, and Str puts a leading space before a
        ' non-negative number.
        MsgBox("Righe visualizzate: " & Str(x), MsgBoxStyle.Information, "Attenzione")

    End Sub

End Class
End Namespace
