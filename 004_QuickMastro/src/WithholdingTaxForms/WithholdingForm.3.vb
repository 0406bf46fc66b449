' Loads one stored record into the withholding form's fields and opens its help window.
' LoadDocument opens the secondary table, moves to the requested record with sx_Go, copies its
' numbered fields into the text boxes and closes the table with sx_Close. It then picks the
' comboCausale entry whose text starts with the first character of field 7.
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Security
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Apollo.ApolloAPI
Imports Data
Imports Formatting

Namespace WithholdingTaxForms
Partial Class WithholdingForm
    Inherits System.Windows.Forms.Form

#Region "FORMS FAVORITE"
#End Region


    ''' <summary>
    ''' mynumDOC is the record position passed to sx_Go; it is taken ByRef but is not changed here.
    ''' </summary>
    Private Sub LoadDocument(ByRef mynumDOC As Short)
        Dim a As Integer, t As String, t2 As String
        Dim TrovatoTIP As Boolean
        Dim c_ As String
        t = ""
        t2 = ""
        ' If the table cannot be opened, no field is loaded and t2 stays empty, but the combo
        ' selection below still runs.
        If BatchRunner.OpenSecondaryTablePathTable("", True) = True Then
            Call sx_Go(mynumDOC)
            txtDataDoc.Text = sx_GetString(278)
            cmbPercipiente.Text = sx_GetString(295)
            t2 = sx_GetString(7).Trim
            txtCodTributo.Text = sx_GetString(533)
            txtNumDoc.Text = sx_GetString(2)
            ' Val reads leading numeric text with a period as the decimal separator and gives 0
            ' for text that is not numeric, so "12.5x" becomes 12.5 before formatting to two
            ' places.
            txtTotFatt.Text = AmountFormatter.FormatDecimalPlaces(Val(sx_GetString(13)), 2)
            txtIVA.Text = AmountFormatter.FormatDecimalPlaces(Val(sx_GetString(63)), 2)
            txtImponibile.Text = AmountFormatter.FormatDecimalPlaces(Val(sx_GetString(259)), 2)

            txtSommeNonSogg.Text = AmountFormatter.FormatDecimalPlaces(Val(sx_GetString(534)), 2)
            _txtSommeNonSoggSecond.Text = AmountFormatter.FormatDecimalPlaces(Val(sx_GetString(722)), 2)
            _txtSommeNonSoggThird.Text = AmountFormatter.FormatDecimalPlaces(Val(sx_GetString(734)), 2)

            txtCompensoSoggRit.Text = AmountFormatter.FormatDecimalPlaces(Val(sx_GetString(536)), 2)
            txtRitAcconto.Text = AmountFormatter.FormatDecimalPlaces(Val(sx_GetString(322)), 2)
            txtNonImponibile.Text = AmountFormatter.FormatDecimalPlaces(Val(sx_GetString(573)), 2)
            txtEsenti.Text = AmountFormatter.FormatDecimalPlaces(Val(sx_GetString(587)), 2)
            txtRitImposta.Text = AmountFormatter.FormatDecimalPlaces(Val(sx_GetString(590)), 2)
            txtImportoContrInt.Text = AmountFormatter.FormatDecimalPlaces(Val(sx_GetString(597)), 2)
            txtAmmontareLordo.Text = AmountFormatter.FormatDecimalPlaces(Val(sx_GetString(598)), 2)


            txtContrCaricoErogante.Text = AmountFormatter.FormatDecimalPlaces(Val(sx_GetString(297)), 2)
            txtContrCaricoPercipiente.Text = AmountFormatter.FormatDecimalPlaces(Val(sx_GetString(298)), 2)
            txtCodiceP6.Text = Trim(sx_GetString(611))
            txtCodiceP6_2.Text = Trim(sx_GetString(744))
            txtCodiceP6_3.Text = Trim(sx_GetString(746))

            txtAddRegRit.Text = AmountFormatter.FormatDecimalPlaces(Val(sx_GetString(316)), 2)
            txtAddRegImp.Text = AmountFormatter.FormatDecimalPlaces(Val(sx_GetString(584)), 2)

            txtAddRegSos.Text = AmountFormatter.FormatDecimalPlaces(Val(sx_GetString(585)), 2)
            txtAddComRit.Text = AmountFormatter.FormatDecimalPlaces(Val(sx_GetString(586)), 2)
            txtAddComImp.Text = AmountFormatter.FormatDecimalPlaces(Val(sx_GetString(600)), 2)

            ' The close stays inside the If because the table is only open when the call above
            ' succeeded.
            Call sx_Close()
        End If

        ' If t2 is empty, t is "" and StartsWith("") matches every item, so the first item is
        ' selected whenever the combo has any items.
        t = Mid(t2, 1, 1)
        TrovatoTIP = False
        For a = 0 To comboCausale.Items.Count - 1
            c_ = comboCausale.Items.Item(a).ToString
            If c_.StartsWith(t) Then
                comboCausale.SelectedIndex = a
                TrovatoTIP = True
                ' Exit Sub skips the check below, so that check is reached only when no item
                ' matched, and then the raw t2 text is shown instead.
                Exit Sub
            End If
        Next
        If TrovatoTIP = False Then
            comboCausale.Text = t2
        End If
    End Sub

#Region "help"
    Private Sub ShowHelp(sender As Object, e As EventArgs) Handles cmdHelp.Click
        Dim frm As New QuickMastro.frm_HELP()
        ' ShowDialog blocks until the user closes the help window, and only then does Close run.
        frm.SetInfo(720302)
        frm.ShowDialog()
        frm.Close()
    End Sub
#End Region

End Class
End Namespace
