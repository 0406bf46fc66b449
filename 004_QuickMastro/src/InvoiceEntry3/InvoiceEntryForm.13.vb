' Keeps the FlexRatei grid in step with the FlexConti grid and reacts to the deferred-VAT
' checkbox. UpdateRateRows copies each FlexConti row into FlexRatei. For rows whose description
' starts with an apostrophe, it computes installment figures through
' RecordProcessor.ComputeInstallmentShares and stores one value per row in _previousAmounts.
' ApplyVatSelection switches Account between two VAT codes, fills the VAT code and description
' boxes from a lookup, and may show a warning.
Imports Newtonsoft.Json.Linq
Imports System.Drawing.Drawing2D
Imports System.Net.Http.Headers
Imports MigraDoc.DocumentObjectModel.Tables
Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.Rendering
Imports PdfSharp
Imports System.Math
Imports Newtonsoft.Json
Imports CodeUtils
Imports Data
Imports Formatting
Imports ReportProcessing
Imports SessionState

Namespace InvoiceEntry3
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    Private Sub UpdateRateRows()
        ' When unchecked, the grid contents are left as they are and only the frame is affected.
        If chkRatei.Checked Then
            frameRatei.Visible = True
            ' The row count comes from FlexConti, so FlexRatei needs at least as many rows and
            ' columns 0 to 7.
            For riga As Integer = 0 To FlexConti.RowCount - 1
                For k As Integer = 0 To 2
                    FlexRatei.TextMatrix(riga, k) = FlexConti.TextMatrix(riga, k)
                Next
                Dim desc As String = FlexRatei.TextMatrix(riga, 0).Trim
                Dim s2 As String = FlexRatei.TextMatrix(riga, 2)
                ' Val returns 0 for non-numeric text, so a blank or bad amount becomes zero
                ' instead of raising an error.
                Dim IVA As Decimal = Val(AmountFormatter.NormalizeDecimalText(s2))
                Dim IVALiq As Decimal = 0
                ' Appending a space lets an empty description be tested without failing; only
                ' apostrophe rows get computed figures.
                If Mid(desc & Space(1), 1, 1) = Chr(39) Then
                    Dim scad As String = FlexRatei.TextMatrix(riga, 3).Trim
                    ' Both dates default to the date in AppState.CurrencyCode and change only when
                    ' columns 3 and 4 hold valid dates.
                    Dim datascad As Date = CDate(AppState.CurrencyCode)
                    Dim dataDoc As Date = CDate(AppState.CurrencyCode)
                    If IsDate(scad) Then datascad = CDate(scad)
                    scad = FlexRatei.TextMatrix(riga, 4).Trim
                    If IsDate(scad) Then dataDoc = CDate(scad)
                    Dim s As String = dataDoc.Day.ToString & "/" & dataDoc.Month.ToString & "/" & dataDoc.Year.ToString
                    Dim docDateText As String = mskDataDoc.Text
                    Dim paymentText As String = AppState.CurrencySymbol
                    ' A due date earlier than that default is clamped to it, both in the grid and
                    ' in the calculation.
                    If DateDiff(DateInterval.Day, CDate(AppState.CurrencyCode), datascad) < 0 Then
                        FlexRatei.TextMatrix(riga, 3) = AppState.CurrencyCode
                        datascad = CDate(AppState.CurrencyCode)
                    End If
                    ' Dates go to the calculation as unpadded day/month/year text, for example
                    ' 5/3/2024.
                    Dim s1 As String = datascad.Day.ToString & "/" & datascad.Month.ToString & "/" & datascad.Year.ToString
                    Dim Imponibile As Decimal = IVA
                    Dim scadenza As Decimal = 0
                    Dim ivaTot As Decimal = 0
                    Dim nscadenze As Integer = 0
                    IVALiq = 0
                    ' scadenza, ivaTot, nscadenze and IVALiq are read back after this call, which
                    ' is why each one is zeroed per row.
                    RecordProcessor.ComputeInstallmentShares(s1, s, docDateText, paymentText, Imponibile, scadenza, ivaTot, nscadenze, IVALiq)
                    FlexRatei.TextMatrix(riga, 6) = AmountFormatter.FormatDecimal(ivaTot, 2)
                    ' Str puts a leading space before a non-negative count.
                    FlexRatei.TextMatrix(riga, 7) = Str(nscadenze)
                    ' _previousAmounts is indexed from 1, one past the grid row.
                    _previousAmounts(riga + 1) = AmountFormatter.FormatDecimal(scadenza, 2)
                Else
                    ' Other rows get the registration date, zero figures and a stored "1".
                    FlexRatei.TextMatrix(riga, 3) = mskDataReg.Text
                    FlexRatei.TextMatrix(riga, 4) = AppState.CurrencySymbol
                    FlexRatei.TextMatrix(riga, 6) = "0"
                    FlexRatei.TextMatrix(riga, 7) = "0"
                    _previousAmounts(riga + 1) = "1"
                    IVALiq = 0
                End If
                FlexRatei.TextMatrix(riga, 5) = AmountFormatter.FormatDecimal(IVALiq, 2)
                ' Columns 3 and 4 are recoloured on every row, whichever branch ran.
                FlexRatei.CellBack(riga, 3, riga, 3) = AppState.PanelBackColor
                FlexRatei.CellBack(riga, 4, riga, 4) = AppState.PanelBackColor
            Next
        Else
            If Me.Visible Then
                frameRatei.Visible = False
            End If
        End If
    End Sub

    Private Sub ApplyVatSelection(ByVal eventSender As System.Object,
                                  ByVal eventArgs As System.EventArgs) _
        Handles chkIVADifferita.CheckedChanged
        ' Changes made while the form is hidden, such as during loading, have no effect.
        If Not Me.Visible Then Exit Sub
        If chkIVADifferita.Checked Then
            Account = DeferredVatCode
            ' Deferred VAT and split payment are not kept on together.
            chkSplitPayment.Checked = False
        Else
            Account = ImmediateVatDate
        End If
        If BatchRunner.OpenReportTertiaryTable("", True) Then
            ' Code and description both start as the account code, so the boxes show whatever
            ' FindRecord leaves in them.
            Dim COCIV As String = Account
            Dim DESCIVACG As String = Account
            RecordLookup.FindRecord(Account, COCIV, DESCIVACG, True)
            txtCodiceIVA.Text = COCIV
            txtDescrizioneIVA.Text = DESCIVACG
            ' The table is closed only when it was opened.
            Apollo.ApolloAPI.sx_Close()
        End If

        ' The warning appears whenever the owner text is "C" and deferred VAT is off.
        If AppState.ReportOwnerText = "C" And Not chkIVADifferita.Checked Then _
            QuickMastro.MsgBoxOverrides.MsgBox("Condominio!prestare attenzione all'utilizzo dei C.IMC." & vbCrLf & "ricordarsi di caricare l' anagrafica  dei conti bilancio del condominio prima di procedere oppure usare i conti del piano standard",
                   MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "QuickMastro")
    End Sub

End Class
End Namespace
