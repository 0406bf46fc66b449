' Loads one stored record, located by LookupKey, into the form and offers three small helpers:
' marker stripping, a default for an empty date box, and placement of the form on load. LoadRecord
' seeks the record, copies header fields straight into text boxes and reads each section's rows as
' raw fixed-width strings. It closes the record source, slices those strings into the per-row box
' arrays, parses and formats the amount slices, and finally recalculates the totals. The sx_ calls
' share one open position, so reads are only valid after a successful sx_Seek and must finish
' before sx_Close.
Imports Apollo.ApolloAPI
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Formatting.AmountFormatter
Imports Resources2

Namespace BankForms
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False, after a warning box, when no record matches LookupKey; otherwise it fills
    ''' every section and returns True.
    ''' </summary>
    Public Function LoadRecord() As Boolean

        ' Only the leading elements are filled and read: six erario rows, four each for INPS,
        ' regioni and enti locali, three INAIL rows and two for altri enti.
        Dim erarioRows(7), inpsRows(5), regioniRows(5) As Object
        Dim entiLocaliRows(4), inailRows(4) As Object, altriEntiRows(4) As String

        Data.BatchRunner.RunRouteSequence("", True)

        ' The seek must succeed before any sx_GetString or sx_GetDouble call, because those read
        ' from the record just found.
        If Not sx_Seek(LookupKey) Then

            ' The source is closed on this early-exit path too, so each call closes it exactly
            ' once.
            sx_Close()

            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(477134), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            LoadRecord = False

            Exit Function

        Else

            ' LookupKey is replaced with the key as stored in the record, trimmed, so later code
            ' sees the record's own key.
            LookupKey = sx_GetString(StringTable.GetString2(476190)).Trim
            txtDataF24.Text = sx_GetString(StringTable.GetString2(476206)).Trim
            txtAnnoNonCoincidente.Text = sx_GetString(StringTable.GetString2(425242)).Trim
            txtCodBanca.Text = sx_GetString(StringTable.GetString2(476224)).Trim
            txtCAB.Text = sx_GetString(StringTable.GetString2(476244)).Trim
            txtDelegaIrrevocabile.Text = sx_GetString(StringTable.GetString2(476254)).Trim
            txtAgenzia.Text = sx_GetString(StringTable.GetString2(476274)).Trim
            txtProvBanca.Text = sx_GetString(StringTable.GetString2(476296)).Trim
            txtCodFiscale.Text = sx_GetString(StringTable.GetString2(476318)).Trim
            txtCodFiscaleErede.Text = sx_GetString(StringTable.GetString2(476342)).Trim
            txtCodIdentificativo.Text = sx_GetString(StringTable.GetString2(476360)).Trim
            txtCognome.Text = sx_GetString(StringTable.GetString2(476380)).Trim
            txtNome.Text = sx_GetString(StringTable.GetString2(153808)).Trim
            txtDataNascita.Text = sx_GetString(StringTable.GetString2(476398)).Trim
            txtSesso.Text = sx_GetString(StringTable.GetString2(415258)).Trim
            txtComuneNascita.Text = sx_GetString(StringTable.GetString2(476416)).Trim
            txtProvNascita.Text = sx_GetString(StringTable.GetString2(476438)).Trim
            txtComuneFiscale.Text = sx_GetString(StringTable.GetString2(476460)).Trim
            txtProvFiscale.Text = sx_GetString(StringTable.GetString2(476480)).Trim
            txtViaFiscale.Text = sx_GetString(StringTable.GetString2(476500)).Trim
            erarioCodUfficio.Text = sx_GetString(StringTable.GetString2(476520)).Trim
            erarioCodAtto.Text = sx_GetString(StringTable.GetString2(476544)).Trim
            ' Row strings are kept untrimmed, unlike the header fields, because the loops below
            ' cut them at fixed character offsets and trimming would shift every field.
            erarioRows(0) = sx_GetString(StringTable.GetString2(476562))
            erarioRows(1) = sx_GetString(StringTable.GetString2(476582))
            erarioRows(2) = sx_GetString(StringTable.GetString2(476602))
            erarioRows(3) = sx_GetString(StringTable.GetString2(476622))
            erarioRows(4) = sx_GetString(StringTable.GetString2(476642))
            erarioRows(5) = sx_GetString(StringTable.GetString2(476662))
            inpsRows(0) = sx_GetString(StringTable.GetString2(476682))
            inpsRows(1) = sx_GetString(StringTable.GetString2(476698))
            inpsRows(2) = sx_GetString(StringTable.GetString2(476714))
            inpsRows(3) = sx_GetString(StringTable.GetString2(476730))
            regioniRows(0) = sx_GetString(StringTable.GetString2(476746))
            regioniRows(1) = sx_GetString(StringTable.GetString2(476768))
            regioniRows(2) = sx_GetString(StringTable.GetString2(476790))
            regioniRows(3) = sx_GetString(StringTable.GetString2(476812))
            entiLocaliRows(0) = sx_GetString(StringTable.GetString2(476834))
            entiLocaliRows(1) = sx_GetString(StringTable.GetString2(476848))
            entiLocaliRows(2) = sx_GetString(StringTable.GetString2(476862))
            entiLocaliRows(3) = sx_GetString(StringTable.GetString2(476876))
            ' Stored numeric fields are read as doubles and shown by FormatDecimal with the
            ' argument 2.
            txtDetrazioneICI.Text = FormatDecimal(sx_GetDouble(StringTable.GetString2(476890)), 2)
            inailRows(0) = sx_GetString(StringTable.GetString2(476912))
            inailRows(1) = sx_GetString(StringTable.GetString2(476930))
            inailRows(2) = sx_GetString(StringTable.GetString2(476948))
            altriEntiRows(0) = sx_GetString(StringTable.GetString2(476966))
            altriEntiRows(1) = sx_GetString(StringTable.GetString2(476984))
            erarioSaldo.Text = FormatDecimal(sx_GetDouble(StringTable.GetString2(477172)), 2)
            inpsSaldo.Text = FormatDecimal(sx_GetDouble(StringTable.GetString2(477190)), 2)
            regioniSaldoEF.Text = FormatDecimal(sx_GetDouble(StringTable.GetString2(477208)), 2)
            entiSaldoGH.Text = FormatDecimal(sx_GetDouble(StringTable.GetString2(477226)), 2)
            inailSaldoIL.Text = FormatDecimal(sx_GetDouble(StringTable.GetString2(477244)), 2)
            altriSaldoMN.Text = FormatDecimal(sx_GetDouble(StringTable.GetString2(477262)), 2)
            SaldoFinale.Text = FormatDecimal(sx_GetDouble(StringTable.GetString2(477280)), 2)

        End If

        ' All reads are finished here; the loops below work only on the copied strings.
        sx_Close()

        Dim index As Short

        ' Each erario row is laid out as code 1-6, rate 7-14, year 15-18, debit 19-33 and credit
        ' 34-48. For a row of only 20 characters, Mid returns empty text for both amount slices,
        ' Val of empty text gives 0, and both amounts display as the formatted zero.
        For index = 0 To 5

            txtCodTrib(index).Text = Mid(erarioRows(index), 1, 6)
            txtRate(index).Text = Mid(erarioRows(index), 7, 8)
            txtAnno(index).Text = Mid(erarioRows(index), 15, 4)
            ' Val reads the leading number of the 15-character slice and yields 0 for a blank
            ' slice, so missing amounts never raise an error.
            txtDebito(index).Text = FormatDecimal(Val(Mid(erarioRows(index), 19, 15)), 2)
            txtCredito(index).Text = FormatDecimal(Val(Mid(erarioRows(index), 34, 15)), 2)

        Next

        ' INPS rows use offsets 1, 6, 12, 32 and 40 for the text fields, with the amounts at 48-62
        ' and 63-77.
        For index = 0 To 3

            RemarkBoxes(index).Text = Mid(inpsRows(index), 1, 5)
            AmountBoxes(index).Text = Mid(inpsRows(index), 6, 6)
            NoteBoxes(index).Text = Mid(inpsRows(index), 12, 20)
            CodeBoxes(index).Text = Mid(inpsRows(index), 32, 8)
            DateBoxes(index).Text = Mid(inpsRows(index), 40, 8)
            inpsDebito(index).Text = FormatDecimal(Val(Mid(inpsRows(index), 48, 15)), 2)
            inpsCredito(index).Text = FormatDecimal(Val(Mid(inpsRows(index), 63, 15)), 2)

        Next

        ' Regioni rows hold a 5-character code, a 6-character tribute, an 8-character rateazione
        ' and a 4-character year before the two 15-character amounts at 24 and 39.
        For index = 0 To 3

            regioniCodice(index).Text = Mid(regioniRows(index), 1, 5)
            regioniTributo(index).Text = Mid(regioniRows(index), 6, 6)
            regioniRateazione(index).Text = Mid(regioniRows(index), 12, 8)
            regioniAnno(index).Text = Mid(regioniRows(index), 20, 4)
            regioniDebito(index).Text = FormatDecimal(Val(Mid(regioniRows(index), 24, 15)), 2)
            regioniCredito(index).Text = FormatDecimal(Val(Mid(regioniRows(index), 39, 15)), 2)

        Next

        ' Enti locali rows are the widest layout, with four single-character flags at positions 6
        ' to 9, amounts at 32-46 and 47-61.
        For index = 0 To 3

            HandlingBoxes(index).Text = Mid(entiLocaliRows(index), 1, 5)
            SummaryBoxes(index).Text = Mid(entiLocaliRows(index), 6, 1)
            LedgerBoxes(index).Text = Mid(entiLocaliRows(index), 7, 1)
            TaxBoxes(index).Text = Mid(entiLocaliRows(index), 8, 1)
            ExportBoxes(index).Text = Mid(entiLocaliRows(index), 9, 1)
            ArchiveBoxes(index).Text = Mid(entiLocaliRows(index), 10, 4)
            ImportBoxes(index).Text = Mid(entiLocaliRows(index), 14, 6)
            ReportBoxes(index).Text = Mid(entiLocaliRows(index), 20, 8)
            ShippingBoxes(index).Text = Mid(entiLocaliRows(index), 28, 4)
            ReceiptBoxes(index).Text = FormatDecimal(Val(Mid(entiLocaliRows(index), 32, 15)), 2)
            InvoiceBoxes(index).Text = FormatDecimal(Val(Mid(entiLocaliRows(index), 47, 15)), 2)

        Next

        ' INAIL rows span 79 characters: five text fields, then the debit at 50-64 and the credit
        ' at 65-79.
        For index = 0 To 2

            SortBoxes(index).Text = Mid(inailRows(index), 1, 6)
            inailNumero(index).Text = Mid(inailRows(index), 7, 10)
            SearchBoxes(index).Text = Mid(inailRows(index), 17, 5)
            inailRiferimento(index).Text = Mid(inailRows(index), 22, 8)
            FilterBoxes(index).Text = Mid(inailRows(index), 30, 20)
            inailDebito(index).Text = FormatDecimal(Val(Mid(inailRows(index), 50, 15)), 2)
            inailCredito(index).Text = FormatDecimal(Val(Mid(inailRows(index), 65, 15)), 2)

        Next

        ' Altri enti rows carry six text fields, covering characters 1 to 46, before the amounts
        ' at 47 and 62.
        For index = 0 To 1

            TotalBoxes(index).Text = Mid(altriEntiRows(index), 1, 6)
            StatusBoxes(index).Text = Mid(altriEntiRows(index), 7, 6)
            ValueBoxes(index).Text = Mid(altriEntiRows(index), 13, 8)
            DiscountBoxes(index).Text = Mid(altriEntiRows(index), 21, 10)
            TitleBoxes(index).Text = Mid(altriEntiRows(index), 31, 8)
            NameBoxes(index).Text = Mid(altriEntiRows(index), 39, 8)
            PriceBoxes(index).Text = FormatDecimal(Val(Mid(altriEntiRows(index), 47, 15)), 2)
            QuantityBoxes(index).Text = FormatDecimal(Val(Mid(altriEntiRows(index), 62, 15)), 2)

        Next

        ' Totals are recalculated only after every grid box holds its loaded value.
        Call CalculateTotals()

        LoadRecord = True

    End Function
    ''' <summary>
    ''' Removes every occurrence of the marker string, with a case-sensitive match. Text without the
    ''' marker is returned unchanged.
    ''' </summary>
    Public Function RemoveMarker(ByVal text As String) As String

        Dim position As Short
        Dim result As String = text

        ' InStr with CompareMethod.Binary matches the exact characters, as String.Replace does
        ' below, so the check and the replacement agree.
        position = InStr(1, text, StringTable.GetString2(17202), CompareMethod.Binary)

        ' Replace removes all occurrences at once. For example, text holding the marker twice
        ' comes back with both removed.
        If position > 0 Then result = result.Replace(StringTable.GetString2(17202), "")

        RemoveMarker = result

    End Function
    ''' <summary>
    ''' Fills an empty date box when the user leaves it; validation is never cancelled here.
    ''' </summary>
    Private Sub DataF24Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtDataF24.Validating

        ' Whitespace-only input also counts as empty because the text is trimmed first; the
        ' current date-time text from SessionState is put in its place.
        If txtDataF24.Text.Trim = "" Then txtDataF24.Text = SessionState.AppState.CurrentDateTimeText
    End Sub
    Private Sub OnFormLoad2(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' The form is placed from the SessionState values only when IsReady is True; otherwise it
        ' keeps the position it already has.
        If IsReady = True Then

            Left = SessionState.AppState.FormLeft
            Top = SessionState.AppState.ItemCount

        End If

    End Sub

End Class
End Namespace
