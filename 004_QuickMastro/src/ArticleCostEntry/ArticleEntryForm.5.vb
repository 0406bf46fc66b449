' Validates the article entry fields and saves an article as a set of rows in the table that
' BatchRunner opens. TrySaveArticle reads and normalises the text boxes and checks the required
' fields. It then either rejects a code that already exists or deletes that code's old rows. After
' that it appends one row per usable grid line, and every row repeats the same article values. The
' Validating handlers clean up the tax rate, account and article code boxes, and they hand back
' e.Cancel unchanged unless they deliberately cancel.
Imports Apollo.ApolloAPI
Imports App.VatDetails
Imports ApolloFormatting
Imports Data
Imports Formatting
Imports QuickMastro
Imports SessionState
Namespace ArticleCostEntry
Partial Friend Class ArticleEntryForm
    Inherits Form

    ''' <summary>
    ''' Returns True only when the rows were written and the product grid was refreshed. Every early
    ''' exit leaves the result False, which is set first.
    ''' </summary>
    Private Function TrySaveArticle() As Boolean
        Dim Numcli As String
        Dim CodFor As String
        Dim Desc2 As String
        Dim Descrizione As String
        Dim CKEY As String
        Dim conta As Integer
        Dim N_rec As Integer
        Dim CodArticolo As String, Importo As Decimal
        Dim CodAliquota As String, CodConta As String
        Dim UnitaMisura As String, Colli As String, CodCosto As String
        Dim CodEAN As String, Pezzi As String, PesoLordo As Decimal
        Dim PesoNetto As Decimal, Sottoscorta As Decimal
        Dim i As Integer
        Dim Lletta As String, LSerie As String
        TrySaveArticle = False
        ' The package count is capped at 9999, and non-numeric text becomes 0. Str adds a leading
        ' space, so "12345" becomes " 9999", which the Trim below turns into "9999".
        Dim NumColli As Integer = CInt(Val(txtColli.Text))
        If NumColli > 9999 Then NumColli = 9999
        txtColli.Text = Str(NumColli)
        CodArticolo = Trim(txtCodArticolo.Text)
        ' The amount is rounded to AppState.PaymentTermsDays decimals, and the weights below use
        ' one more decimal than that.
        Importo = Val(AmountFormatter.RoundToDecimals(txtImporto.Text, AppState.PaymentTermsDays))
        CodAliquota = Trim(txtaliquota.Text)
        CodConta = Trim(txtCodConta.Text)
        CodCosto = Trim(txtCodCosto.Text)
        CodEAN = Trim(txtCodEAN.Text)
        Colli = Trim(txtColli.Text)
        Pezzi = Trim(txtPezzi.Text)
        UnitaMisura = txtUnitaMisura.Text
        PesoNetto = Val(AmountFormatter.RoundToDecimals(txtPesoNetto.Text, AppState.PaymentTermsDays + 1))
        PesoLordo = Val(AmountFormatter.RoundToDecimals(txtPesoLordo.Text, AppState.PaymentTermsDays + 1))
        Sottoscorta = Val(AmountFormatter.RoundToDecimals(txtSottoscorta.Text, 2))
        If CodArticolo = "" Then
            MsgBox(MSG400, MsgBoxStyle.Exclamation, AVVISO)
            TrySaveArticle = False
            Exit Function
        End If
        If CodAliquota = "" And Not chkSoloDescrittivo.Checked Then
            MsgBox(MSG401, MsgBoxStyle.Exclamation, AVVISO)
            TrySaveArticle = False
            Exit Function
        End If
        ' A description-only article blanks its price, tax and code fields and jumps past the
        ' account code check, which is why the tax check above also skips this case.
        If chkSoloDescrittivo.Checked = True Then
            UnitaMisura = "nr"
            Importo = 0
            CodAliquota = ""
            CodConta = " "
            CodCosto = " "
            CodEAN = ""
            Colli = ""
            Pezzi = ""
            GoTo SCRIVI_TESTATA_DOCUMENTO
        End If
        If CodConta = "" Then
            MsgBox(MSG402, MsgBoxStyle.Exclamation, AVVISO)
            TrySaveArticle = False
            Exit Function
        End If

SCRIVI_TESTATA_DOCUMENTO:
        conta = 0
        ' At least one grid row must have a non-blank first column; otherwise there would be no
        ' row to append.
        For N_rec = 0 To FlexInsDesk.RowCount - 1
            CKEY = Trim(FlexInsDesk.TextMatrix(N_rec, 0))
            If CKEY <> "" Then
                conta = 1
                Exit For
            End If
        Next
        If conta = 0 Then
            MsgBox(MSG403, MsgBoxStyle.Exclamation, AVVISO)
            TrySaveArticle = False
            Exit Function
        End If

        ' The table must be open before any sx_ call, and from here on both paths reach sx_Close.
        If Not BatchRunner.OpenReportExtraColumnAFTable("SS_BASE", True) Then
            Exit Function
        End If

        ' With _allowCellEdit set, an existing code is refused. A nonzero sx_Seek result counts as
        ' a match on the key, which is the code padded or cut to 13 characters, so "AB12" is
        ' sought as "AB12" plus nine spaces.
        If _allowCellEdit = True Then
            If sx_Seek(Mid(CodArticolo & Space(13), 1, 13)) <> 0 Then
                sx_Close()
                MsgBox(MSG404, MsgBoxStyle.Information, AVVISO_2)
                TrySaveArticle = False
                Exit Function
            End If
        Else
            sx_GoTop()
            ' Otherwise the old rows for this code are removed one by one from the first match.
            ' The loop stops at the first row whose trimmed code differs, or at end of file, and
            ' sx_Pack then runs once after all deletions.
            If sx_Seek(Mid(CodArticolo & Space(13), 1, 13)) <> 0 Then
                Do
                    LSerie = sx_GetString(F_cod_dist).Trim
                    Lletta = sx_GetString(F_cod_prog)
                    If LSerie = CodArticolo Then
                        sx_Delete()
                        sx_Commit()
                    Else
                        Exit Do
                    End If
                    sx_Skip(1)
                    If sx_Eof() Then
                        Exit Do
                    End If
                Loop
                sx_Pack()
            End If
        End If

        ' Numcli becomes a prefix followed by characters 3 to 10 of its previous value. Starting
        ' from ten spaces, the bill-of-materials and consumables prefixes are each followed by
        ' eight spaces.
        Numcli = Space(10)
        If chkDistintaBase.Checked = True Then
            Numcli = INIT_BASI_DISTINTA & Mid(Numcli & Space(10), 3, 8)
        Else
            Numcli = INIT_MATERIALI_CONSUMO & Mid(Numcli & Space(10), 3, 8)
        End If

        ' Description-only overrides the prefix chosen above, and takes characters 3 to 10 of the
        ' value that already carries that prefix.
        If chkSoloDescrittivo.Checked = True Then
            Numcli = INIT_TARIFFARIO & Mid(Numcli & Space(10), 3, 8)
        End If
        ' Row numbers start at 1 and advance only when a row is appended, so skipped grid lines
        ' leave no gaps in F_cod_prog.
        i = 1
        For N_rec = 0 To FlexInsDesk.RowCount - 1
            CKEY = Trim(FlexInsDesk.TextMatrix(N_rec, 0))
            If chkDistintaBase.Checked = True Then
                ' For a bill of materials the key is a fixed-width join of supplier (15),
                ' description (70) and the third column (10), 95 characters in total. For example,
                ' supplier "ABC" is padded with twelve spaces.
                CodFor = Mid(Trim(FlexInsDesk.TextMatrix(N_rec, 0)) & Space(15), 1, 15)
                ' The first grid row always takes INIT_DEFAULT_FORNITORI as its supplier, whatever
                ' its own cell holds.
                If N_rec = 0 Then CodFor = Mid(INIT_DEFAULT_FORNITORI & Space(15), 1, 15)
                If Trim(CodFor) <> "" Then
                    Desc2 = Trim(FlexInsDesk.TextMatrix(N_rec, 1)) & Space(70)
                    Descrizione = Trim(FlexInsDesk.TextMatrix(N_rec, 2)) & Space(10)

                    If Len(Descrizione) < 10 Then
                        Descrizione = Space(10 - Len(Descrizione)) & Descrizione
                    End If

                    CKEY = Mid(CodFor, 1, 15) & Mid(Desc2, 1, 70) & Mid(Descrizione, 1, 10)
                Else
                    CKEY = ""
                End If
            Else
                CKEY = Trim(FlexInsDesk.TextMatrix(N_rec, 0))
            End If
            ' Rows with an empty key are skipped. Each appended row repeats the same article code,
            ' price, codes and weights, and differs only in its number and key.
            If CKEY <> "" Then
                Lletta = i.ToString
                sx_AppendBlank()
                sx_Replace(F_cod_dist, 1024, ByteConverter.ToDefaultBytes(UCase(CodArticolo)))
                sx_Replace(F_cod_prog, 1024, ByteConverter.ToDefaultBytes(Lletta))
                sx_Replace(F_ml01, 1024, ByteConverter.ToDefaultBytes(CKEY))
                sx_PutDouble(F_prezzo_listino01, Importo)
                sx_Replace(F_codiva, 1024, ByteConverter.ToDefaultBytes(CodAliquota))
                sx_Replace(F_codres, 1024, ByteConverter.ToDefaultBytes(CodConta))
                sx_Replace(F_modalita_pagamento, 1024, ByteConverter.ToDefaultBytes(UnitaMisura))
                ' The price list's SelectedIndex is stored as text, so no selection is stored as
                ' "-1".
                sx_Replace(F_commessa01, 1024, ByteConverter.ToDefaultBytes(cmbListino.SelectedIndex.ToString.Trim))
                sx_Replace(F_codice_alternativo_fornitore, 1024, ByteConverter.ToDefaultBytes(CodCosto))
                sx_Replace(F_codice_alternativo_cliente, 1024, ByteConverter.ToDefaultBytes(CodEAN))
                sx_Replace(F_linea_stampa_bc, 1024, ByteConverter.ToDefaultBytes(Colli))
                sx_Replace(F_clid, 1024, ByteConverter.ToDefaultBytes(Pezzi))
                sx_Replace(F_causale, 1024, ByteConverter.ToDefaultBytes(Numcli))
                sx_PutDouble(F_peso_netto, PesoNetto)
                sx_PutDouble(F_cod_cli, PesoLordo)
                sx_PutDouble(F_final_size, Sottoscorta)
                i = i + 1
            End If
        Next N_rec

        ' Once the table is closed, SelectedCode is cleared so that PopulateProductGrid reloads
        ' without a preselected article.
        sx_Select(BatchRunner.ReportExtraColumnAFArea)
        sx_Close()
        SelectedCode = ""
        PopulateProductGrid()
        TrySaveArticle = True
    End Function

    ''' <summary>
    ''' Matches codes that start with "01" and whose next two characters are numerically above zero.
    ''' "0105" gives True, while "0100" and "01" give False, because Val of "" is 0.
    ''' </summary>
    Public Function IsSpecialRateCodeA(ByVal vAliquo As String) As Boolean
        IsSpecialRateCodeA = False
        If Mid(vAliquo, 1, 2) = "01" And Val(Mid(vAliquo, 3, 2)) > 0 Then IsSpecialRateCodeA = True
    End Function

    ''' <summary>
    ''' Works the same way as IsSpecialRateCodeA but for the "10" prefix, so "1020" gives True.
    ''' </summary>
    Public Function IsSpecialRateCodeB(ByVal vAliquo As String) As Boolean
        IsSpecialRateCodeB = False
        If Mid(vAliquo, 1, 2) = "10" And Val(Mid(vAliquo, 3, 2)) > 0 Then IsSpecialRateCodeB = True
    End Function

    ''' <summary>
    ''' Uppercases and trims the tax code. When both state flags are set, the IsConnected check
    ''' decides the result, because it runs last.
    ''' </summary>
    Private Sub ValidateTaxRate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtaliquota.Validating
        Dim Cancella As Boolean
        Dim Lcod3
        Dim OK_APRI
        Dim LAbilita
        Dim fGrid As VatRateForm
        Cancella = e.Cancel
        OK_APRI = UCase(Trim(txtaliquota.Text))
        LAbilita = False
        If AppState.IsReportLocked Then LAbilita = IsSpecialRateCodeA(OK_APRI)
        If AppState.IsConnected Then LAbilita = IsSpecialRateCodeB(OK_APRI)
        txtaliquota.Text = OK_APRI
        ' For a code that is not special, VatRateForm is preloaded with the code, and the dialog
        ' opens only if PopulateForm leaves the sentinel description in place. The box then takes
        ' whatever code the form ends with.
        If LAbilita = False Then
            fGrid = New VatRateForm
            fGrid.SelectedCode = Trim(OK_APRI)
            fGrid.SelectedDescription = INIT_ALIQUOTE & Space(8)
            fGrid.PopulateForm()
            If fGrid.SelectedDescription = INIT_ALIQUOTE & Space(8) Then fGrid.ShowDialog()
            Lcod3 = fGrid.SelectedCode
            OK_APRI = fGrid.SelectedDescription
            txtaliquota.Text = Lcod3
            fGrid.Close()
            fGrid.Dispose()
        End If
        ' Restoring the incoming value means this handler never cancels validation itself.
        e.Cancel = Cancella
    End Sub

    ''' <summary>
    ''' Delegates to ValidateAccountCode and leaves e.Cancel exactly as it came in.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodConta.Validating
        Dim Cancella As Boolean
        Cancella = e.Cancel
        ValidateAccountCode()
        e.Cancel = Cancella
    End Sub

    Private Sub ValidateArticleCode(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodArticolo.Validating
        ' A hidden code box is not validated, and e.Cancel is left as it is.
        If txtCodArticolo.Visible = False Then Exit Sub
        Dim Cancella As Boolean
        Dim pos, LX
        Dim CodArticolo, n
        Cancella = e.Cancel
        CodArticolo = Trim(txtCodArticolo.Text)
        ' Spaces and "+" become "*", and tabs are removed before the control-character scan, so a
        ' tab alone never triggers the warning.
        CodArticolo = Replace(CodArticolo, " ", "*")
        CodArticolo = Replace(CodArticolo, "+", "*")
        CodArticolo = Replace(CodArticolo, Chr(9), "")
        txtCodArticolo.Text = CodArticolo
        LX = False
        ' Any other character from 0 to 31 is replaced with "*". The user is warned and validation
        ' is cancelled, which keeps focus on the box showing the cleaned text.
        For n = 0 To 31
            pos = InStr(1, CodArticolo, Chr(n))
            If pos > 0 Then
                CodArticolo = Replace(CodArticolo, Chr(n), "*")
                LX = True
            End If
        Next
        If LX = True Then
            MsgBox(MSG445, MsgBoxStyle.Information, AVVISO)
            txtCodArticolo.Text = CodArticolo
            Cancella = True
            GoTo Errore
        End If
        ' When _isAddingArticle is False, a non-empty code that already has rows is rejected: the
        ' box is cleared and validation is cancelled. Focus then moves to the amount box if the
        ' price frame is visible.
        If Trim(txtCodArticolo.Text) <> "" And _isAddingArticle = False Then
            BatchRunner.OpenReportExtraColumnAFTable("", True)
            If sx_Seek(Mid(Trim(txtCodArticolo.Text) & Space(13), 1, 13)) <> 0 Then
                sx_Close()
                MsgBox(MSG446, MsgBoxStyle.Information, AVVISO)
                txtCodArticolo.Text = ""
                Cancella = True
            Else
                sx_Close()
            End If
            If FramePrezzi.Visible = True Then
                txtImporto.Focus()
            End If
        Else
            If txtCodArticolo.Visible = True Then
                txtCodArticolo.Focus()
            End If
        End If
' The single exit point writes back either the untouched cancel flag or True from one of the
' rejections above.
Errore:
        e.Cancel = Cancella
    End Sub

End Class
End Namespace
