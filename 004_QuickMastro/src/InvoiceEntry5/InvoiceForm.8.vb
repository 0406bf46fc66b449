' Resets the invoice form. One routine fills the header, address, note, total and date fields with
' fixed defaults and session values. A button handler empties the invoice grid once the user
' confirms. The default pair shown in txtChange_ISO and txtChange_Val depends on
' RegistrationNumber.
Namespace InvoiceEntry5
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form

    Private Sub ResetInvoiceFields()

        Dim nIndR As Object
        Dim lIdValuta As Object = Resources2.StringTable.GetString2(96226)
        Dim lTassoCambio As Object = 1

        ' For RegistrationNumber 1 to 4 the pair comes from a matching pair of AppState
        ' properties; any other value keeps the string-table text and a rate of 1.
        Select Case RegistrationNumber
            Case 1
                lIdValuta = SessionState.AppState.HeaderLabel
                lTassoCambio = SessionState.AppState.ScaleFactorY

            Case 2
                lIdValuta = SessionState.AppState.FooterLabel
                lTassoCambio = SessionState.AppState.ScaleFactorX

            Case 3
                lIdValuta = SessionState.AppState.SubtotalLabel
                lTassoCambio = SessionState.AppState.ZoomLevel

            Case 4
                lIdValuta = SessionState.AppState.TotalLabel
                lTassoCambio = SessionState.AppState.PrintScale
        End Select

        txtChange_ISO.Text = lIdValuta
        ' Str adds a leading space for non-negative numbers, so a rate of 1 shows as " 1".
        txtChange_Val.Text = Str(lTassoCambio)

        ' Blanks every slot of _rowValues from 0 to its upper bound; the array keeps its size.
        For nIndR = 0 To UBound(_rowValues)

            _rowValues(nIndR) = ""

        Next

        CeeCode.Text = ""
        ' Several fields are set to ten spaces rather than to empty text.
        txtFornitore.Text = Space(10)     ' ne esce l'IDDitta ...lID_D...
		txtDataDoc.Text = SessionState.AppState.LastRunStamp
		txtNOTE1.Text = ""
		txtNOTE2.Text = ""
		txtNOTE3.Text = ""
        mskDeskContoExtra.Text = "" ' istruzioni al trasporto ...
        _txtIndirizzo_0.Text = Space(10)     'ind
        _txtIndirizzo_1.Text = Space(10)     'cap città prov
        _txtIndirizzo_2.Text = Space(10)     'stato
        txtCodFiscale.Text = Space(10)        ' codice fiscale...
		txtPIVA.Text = Space(10)              ' partita iva..
		mskDeskConto.Text = Space(10)         ' prima riga buongo...resta...
		txtNonImponibile.Text = 0    ' s1 o
		txtIVA.Text = 0              ' s1
		txtImponibile.Text = 0       ' s1
		txtTotFattura.Text = 0         ' s1
		txtTotSconto.Text = 0
		' The three date fields below all get the same current date-time text.
		txtDataSped.Text = SessionState.AppState.CurrentDateTimeText
		txtConsegnaRichiesta.Text = SessionState.AppState.CurrentDateTimeText
		txtConsegnaPrevista.Text = SessionState.AppState.CurrentDateTimeText
        txtRiferimento.Text = ""

        ' testata

        _txtDestina_0.Text = ""
        _txtDestina_1.Text = ""
        _txtIndirizzoDesti_0.Text = ""
        _txtIndirizzoDesti_1.Text = ""
        _txtIndirizzoDesti_2.Text = ""

    End Sub

    Private Sub OnClearGridClick(sender As Object, e As EventArgs) Handles cmdAzzera.Click

		' The second button is the default, so pressing Enter answers No; only Yes clears the
		' grid.
		If QuickMastro.MsgBoxOverrides.MsgBox("Azzerare Ordine", vbYesNo Or vbQuestion Or vbDefaultButton2, "") = vbYes Then

            With flexFatture

                ' Setting RowCount to 0 first drops every existing row, so the grid is rebuilt as
                ' 600 blank rows.
                .RowCount = 0
                .RowCount = 600

            End With

        End If

    End Sub

End Class
End Namespace
