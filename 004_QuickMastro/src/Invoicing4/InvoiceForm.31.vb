' Fills the invoice form's four installment rows from the selected payment terms and the document
' date. A lookup table is first scanned for the record whose code matches the payment choice, then
' closed. The due dates come from a schedule helper that is given the document date and the full
' payment text. Each filled row gets a dd/MM/yyyy due date, a ticked checkbox and a percentage
' share, with any rounding remainder added to the first row.
Imports System.Math
Imports Apollo
Imports Newtonsoft.Json.Linq
Imports UC_FLEXGRID

Namespace Invoicing4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Private Sub FillInstallments()

        Dim sQuery As String = ""
        Dim sLista As String = ""

        Dim sDate As String
        Dim sCodice As String
        Dim nPos As Short
        Dim sTipoPag As String

        Dim nDurata As Short = 0
        Dim nTipoInt As Short = 0
        Dim sDecoIntr As String = ""

        ' Only the first 43 characters of the combo text are used, and after trimming they are
        ' compared with the code field of each record.
        sTipoPag = Mid$(cmbPagamento.Text, 1, 43)
        Data.BatchRunner.OpenReportExtraColumnAMTable("", True)
        If ApolloAPI.sx_Seek("Codici") Then
            nPos = 0
            ' The scan stops at end of table or at the first record whose type field is no longer
            ' "Codici", so it expects such records to follow one another after the seek.
            Do Until ApolloAPI.sx_Eof() Or ApolloAPI.sx_GetString(5).Trim <> "Codici"
                sCodice = ApolloAPI.sx_GetString(6).Trim
                If sCodice = Trim$(sTipoPag) Then
                    nDurata = Val(ApolloAPI.sx_GetString(18))
                    sDecoIntr = ApolloAPI.sx_GetString(19).Trim
                    nTipoInt = Val(ApolloAPI.sx_GetString(20).Trim)
                    Exit Do
                End If
                nPos = nPos + 1
                ApolloAPI.sx_Skip(1)
            Loop
        End If
        ' The table is closed whether or not the seek found a match.
        ApolloAPI.sx_Close()

        sDate = txtDataDoc.Text

        ' Rows are reset first, so a payment with fewer dates, or an invalid document date, leaves
        ' only row 0 at 100,00 and nothing ticked.
        chkScade0.Checked = False
        chkScade1.Checked = False
        chkScade2.Checked = False
        chkScade3.Checked = False
        txtAliqRata0.Text = "100,00"
        txtAliqRata1.Text = ""
        txtAliqRata2.Text = ""
        txtAliqRata3.Text = ""

        If IsDate(sDate) Then
            Dim lvDate = Lookup.ScheduleHelper.ParseScheduleDates(CDate(sDate), cmbPagamento.Text)
            Dim k As Integer = 0
            If lvDate.Count > 0 Then
                Dim nRate As Integer = Math.Min(lvDate.Count, 4)
                ' nRate is between 1 and 4 here, so the division never has a zero divisor.
                Dim aliqStandard As Decimal = Math.Round(100 / nRate, 2)
                ' Example: 3 dates give 33.33 each, remainder 0.01, so the first gets 33.34. With
                ' more than four dates the shares are split over the four shown installments.
                Dim sottraiDalPrimo = 100 - (aliqStandard * nRate)
                Dim sAliq0 = Formatting.AmountFormatter.FormatDecimal(aliqStandard + sottraiDalPrimo, 2)
                Dim sAliq1 = Formatting.AmountFormatter.FormatDecimal(aliqStandard, 2)


                ' Dates after the fourth match no case and have no effect, although k still
                ' advances.
                For Each dScadenza In lvDate
                    Select Case k
                        Case 0
                            ' The date is built part by part, so the text is always day/month/year
                            ' with zero-padded fields, whatever the current culture's date
                            ' pattern.
                            txtScade0.Text = dScadenza.Day.ToString("00") & "/" & dScadenza.Month.ToString("00") & "/" & dScadenza.Year.ToString("0000")
                            chkScade0.Checked = True
                            txtAliqRata0.Text = sAliq0
                        Case 1
                            txtScade1.Text = dScadenza.Day.ToString("00") & "/" & dScadenza.Month.ToString("00") & "/" & dScadenza.Year.ToString("0000")
                            chkScade1.Checked = True
                            txtAliqRata1.Text = sAliq1
                        Case 2
                            txtScade2.Text = dScadenza.Day.ToString("00") & "/" & dScadenza.Month.ToString("00") & "/" & dScadenza.Year.ToString("0000")
                            chkScade2.Checked = True
                            txtAliqRata2.Text = sAliq1
                        Case 3
                            txtScade3.Text = dScadenza.Day.ToString("00") & "/" & dScadenza.Month.ToString("00") & "/" & dScadenza.Year.ToString("0000")
                            chkScade3.Checked = True
                            txtAliqRata3.Text = sAliq1
                    End Select
                    k = k + 1
                Next
            End If

        End If

    End Sub


End Class
End Namespace
