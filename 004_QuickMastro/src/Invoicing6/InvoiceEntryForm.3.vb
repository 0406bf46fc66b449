' Resets the invoice entry form and pre-fills it for a new invoice. It clears the fields, writes
' default strings into every cell of the three item grids, and restores the stored document and
' registration dates. It then opens a table and looks up the customs and shipment codes, stopping
' with a message at the first code that is not found. Next it resolves VAT descriptions for the
' two shipment rows through hidden VatRateForm instances. Finally it sets the deferred VAT
' checkbox from the document type and the session's owner text.
Namespace Invoicing6
Partial Friend Class InvoiceEntryForm
    Inherits Form

    '±±±±±±±±±±±±±±±±±±±
    '± Fatture emesse ±
    '±±±±±±±±±±±±±±±±±±±

    Public Sub ResetInvoiceForm()

        lblPeriodoIVA.Text = SessionState.AppState.DisplayFooterText & Resources2.StringTable.GetString2(59918) & SessionState.AppState.VatPeriodText
        ConfigureGrids()

        ' The attachment path and file name are cleared together, and both attachment buttons are
        ' hidden, so no earlier attachment can be shown or erased on the new invoice.
        _attachmentPath = ""
        _attachmentFileName = ""

        Me.cmdEraseAllegato.Visible = False
        Me.cmdShowAllegato.Visible = False

        Me.lblPartitaIVA.Text = ""

        ContoCode = Resources2.StringTable.GetString2(46)

        Dim iRow As Integer

        ' Every row of each grid gets the same seven default cells. Columns 2 and 4 take the same
        ' string id that the total fields and total buttons receive further down.
        For iRow = 0 To Me.FlexFA.RowCount - 1

            With Me.FlexFA

                .TextMatrix(iRow, 0) = Resources2.StringTable.GetString2(480)

                .TextMatrix(iRow, 1) = Resources2.StringTable.GetString2(480)
                .TextMatrix(iRow, 2) = Resources2.StringTable.GetString2(31134)

                .TextMatrix(iRow, 3) = Resources2.StringTable.GetString2(480)

                .TextMatrix(iRow, 4) = Resources2.StringTable.GetString2(31134)

                .TextMatrix(iRow, 5) = Resources2.StringTable.GetString2(480)

                .TextMatrix(iRow, 6) = Resources2.StringTable.GetString2(1580)

            End With

        Next

        '±±Inizio dogana

        For iRow = 0 To Me.FlexFA_DOGANA.RowCount - 1

            With Me.FlexFA_DOGANA

                .TextMatrix(iRow, 0) = Resources2.StringTable.GetString2(480)

                .TextMatrix(iRow, 1) = Resources2.StringTable.GetString2(480)
                .TextMatrix(iRow, 2) = Resources2.StringTable.GetString2(31134)

                .TextMatrix(iRow, 3) = Resources2.StringTable.GetString2(480)

                .TextMatrix(iRow, 4) = Resources2.StringTable.GetString2(31134)

                .TextMatrix(iRow, 5) = Resources2.StringTable.GetString2(480)

                .TextMatrix(iRow, 6) = Resources2.StringTable.GetString2(1580)

            End With

        Next

        '±±±±±±±±±Fine Dogana

        '±±Inizio SPEDIZIONE

        For iRow = 0 To Me.FlexFA_SPEDIZ.RowCount - 1

            With Me.FlexFA_SPEDIZ

                .TextMatrix(iRow, 0) = Resources2.StringTable.GetString2(480)

                .TextMatrix(iRow, 1) = Resources2.StringTable.GetString2(480)
                .TextMatrix(iRow, 2) = Resources2.StringTable.GetString2(31134)

                .TextMatrix(iRow, 3) = Resources2.StringTable.GetString2(480)

                .TextMatrix(iRow, 4) = Resources2.StringTable.GetString2(31134)

                .TextMatrix(iRow, 5) = Resources2.StringTable.GetString2(480)

                .TextMatrix(iRow, 6) = Resources2.StringTable.GetString2(1580)

            End With

        Next


        '±±±±±±±±±Fine SPEDIZIONE


        Me.txtDataIVA.Text = SessionState.AppState.LastRunStamp
        ' mskDataReg must be filled before the FlexRatei loop below, because that loop copies its
        ' text into each row.
        Me.mskDataDoc.Text = _documentDate
        Me.mskDataReg.Text = _registrationDate

        Me.txtDataDocSped.Text = _documentDate

        Me.txtNumBolla.Text = ""

        Me.txtNumDocSped.Text = ""

        Me.txtCodSpedizioniere.Text = ""
        Me.txtDeskSpedizioniere.Text = ""
        Me.txtDescrizioneSpedizione.Text = ""

        Me.txtTotaleSpedizione.Text = Resources2.StringTable.GetString2(31134)
        Me.txtTotDogana.Text = Resources2.StringTable.GetString2(31134)

        Me.txtCodDogana.Text = ""
        Me.txtDeskConto.Text = ""


        Me.txtCodConto.Text = ""
        Me.txtDeskConto.Text = ""

        Me.txtTotFattura.Text = Resources2.StringTable.GetString2(31134)

        Me.mskNumFT.Text = ""

        Me.mskDeskOp.Text = Resources2.StringTable.GetString2(483188) & Space(40)

        lblPeriodoIVA.Text = SessionState.AppState.DisplayFooterText & Resources2.StringTable.GetString2(59918) & SessionState.AppState.VatPeriodText

        Me.txtTypeDoc.Text = DocumentType


        Me.txtAnnoFatRif.Text = ""


        Me.btnTotaleDinamico.Text = Resources2.StringTable.GetString2(31134)
        Me.btnTotDogana.Text = Resources2.StringTable.GetString2(31134)

        Me.mskDeskOp.Text = Resources2.StringTable.GetString2(483188) & Space(40)
        Me.txtDeskFT_Dogana.Text = Resources2.StringTable.GetString2(483188) & Space(40)

        Me.txtDescrizioneSpedizione.Text = Resources2.StringTable.GetString2(483188) & Space(40)

        LoadSessionStatus()

        mskProgress_0.Text = CurrentNumber

        ' The customs code goes into txtCodDogana here and again after the FlexRatei loop, so both
        ' the first lookup and grid row 0 start from _customsCode.
        Me.txtCodDogana.Text = _customsCode

        ' Each row of FlexRatei gets the registration date set above in column 3 and the session
        ' currency symbol in column 4.
        For iRata As Integer = 0 To FlexRatei.RowCount - 1

            FlexRatei.TextMatrix(iRata, 3) = mskDataReg.Text
            FlexRatei.TextMatrix(iRata, 4) = SessionState.AppState.CurrencySymbol

        Next

        Me.chkRatei.Checked = False

        Me.txtCodDogana.Text = _customsCode

        Me.FlexFA_DOGANA.TextMatrix(0, 0) = _customsCode
        Me.FlexFA_SPEDIZ.TextMatrix(0, 0) = _customsCode
        ' Rows 0 and 1 of the shipment grid are written directly, so that grid is assumed to have
        ' at least two rows.
        Me.FlexFA_SPEDIZ.TextMatrix(1, 0) = _shipmentCustomsCode

        ' If the table cannot be opened, every open table is closed and the reset ends here. The
        ' code lookups and the VAT and deferred VAT steps below are then skipped.
        If Data.BatchRunner.OpenReportTertiaryTable("", True) = False Then

            Apollo.ApolloAPI.sx_CloseAll()
            Exit Sub

        End If

        Dim ByCodice As String
        Dim aCodice As String
        Dim NomeProgressivo As String

        ByCodice = Me.txtCodDogana.Text
        aCodice = ByCodice
        NomeProgressivo = ""
        ' FindRecord gets its variables by reference. After the call, a blank aCodice is treated
        ' as a code that was not found, and NomeProgressivo supplies the description shown.
        CodeUtils.RecordLookup.FindRecord(ByCodice, aCodice, NomeProgressivo, True)

        Me.txtDeskDogana.Text = NomeProgressivo

        Me.FlexFA_SPEDIZ.TextMatrix(0, 1) = NomeProgressivo

        ' Each failed lookup closes all tables before it shows its message and exits. Later grid
        ' cells keep the defaults written above.
        If Trim(aCodice) = "" Then

            Apollo.ApolloAPI.sx_CloseAll()

            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(495572), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))

            Exit Sub

        End If

        ' Grid row 0 holds the same _customsCode, so this second lookup checks that code again and
        ' then copies its description into both grids.
        ByCodice = Me.FlexFA_DOGANA.TextMatrix(0, 0)
        aCodice = ByCodice
        CodeUtils.RecordLookup.FindRecord(ByCodice, aCodice, NomeProgressivo, True)

        If Trim(aCodice) = "" Then

            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(495880), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))

            Apollo.ApolloAPI.sx_CloseAll()

            Exit Sub

        End If

        Me.FlexFA_DOGANA.TextMatrix(0, 1) = NomeProgressivo
        Me.FlexFA_SPEDIZ.TextMatrix(0, 1) = NomeProgressivo

        ByCodice = Me.FlexFA_SPEDIZ.TextMatrix(1, 0)
        aCodice = ByCodice
        CodeUtils.RecordLookup.FindRecord(ByCodice, aCodice, NomeProgressivo, True)

        ' The table is closed before the result is checked. The failure path still calls
        ' sx_CloseAll before it returns.
        Apollo.ApolloAPI.sx_Close()

        If Trim(aCodice) = "" Then


            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(496174), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))

            Apollo.ApolloAPI.sx_CloseAll()

            Exit Sub

        End If

        Me.FlexFA_SPEDIZ.TextMatrix(1, 1) = NomeProgressivo
        Me.FlexFA_SPEDIZ.TextMatrix(0, 3) = Resources2.StringTable.GetString2(496468)
        Me.FlexFA_SPEDIZ.TextMatrix(1, 3) = Resources2.StringTable.GetString2(496478)

        ' The form is kept hidden and used only to resolve a rate. SelectedCode is preset, and
        ' SelectedDescription is preset to a marker string. After PopulateForm, a description
        ' different from that marker means the code was found.
        Dim nnx As New App.VatDetails.VatRateForm

        nnx.Visible = False
        nnx.IsClosing = False
        nnx.SelectedCode = Resources2.StringTable.GetString2(496468)
        nnx.SelectedDescription = Resources2.StringTable.GetString2(30560)

        nnx.PopulateForm()

        ' For example, if PopulateForm leaves the marker unchanged, column 4 of shipment row 0
        ' keeps the default written by the reset loop.
        If nnx.SelectedDescription <> Resources2.StringTable.GetString2(30560) Then

            Me.FlexFA_SPEDIZ.TextMatrix(0, 4) = nnx.SelectedDescription

        End If

        nnx.Dispose()
        ' A fresh instance is created for the second code, so no selection from the first lookup
        ' carries over to row 1.
        nnx = New App.VatDetails.VatRateForm

        nnx.Visible = False
        nnx.IsClosing = False
        nnx.SelectedCode = Resources2.StringTable.GetString2(496478)
        nnx.SelectedDescription = Resources2.StringTable.GetString2(30560)

        nnx.PopulateForm()

        If nnx.SelectedDescription <> Resources2.StringTable.GetString2(30560) Then

            Me.FlexFA_SPEDIZ.TextMatrix(1, 4) = nnx.SelectedDescription

        End If

        nnx.Dispose()

        ' For this one document type, deferred VAT is forced off and cannot be changed. For any
        ' other type, it defaults to on only when ReportOwnerText matches the string id 106, and
        ' the user may change it.
        If Trim(DocumentType) = Resources2.StringTable.GetString2(132856) Then

            Me.chkIVADifferita.CheckState = CheckState.Unchecked
            Me.chkIVADifferita.Enabled = False

        Else

            If SessionState.AppState.ReportOwnerText = Resources2.StringTable.GetString2(106) Then

                Me.chkIVADifferita.CheckState = CheckState.Checked

            Else

                Me.chkIVADifferita.CheckState = CheckState.Unchecked

            End If

            Me.chkIVADifferita.Enabled = True

        End If

        ' The check reads the checkbox after the branch above. So _defaultVatCode takes the value
        ' of _address only when deferred VAT ends up checked.
        If Me.chkIVADifferita.Checked Then

            _defaultVatCode = _address

        End If

    End Sub

End Class
End Namespace
