' ResetForm returns the invoice entry form to a blank state. It applies AppState limits to the
' amount fields, reads company and VAT register settings from ApolloAPI tables, and clears the
' account and accrual grids. It also sets the registration, document and VAT dates from
' AppState.LastRunStamp. Each table read follows one pattern: a BatchRunner open call that returns
' True, sx_Go(1) to the first record, sx_GetString reads, then sx_Close. LoadLastDocument reads
' the document table to derive the next AccountCode and the date of the last document of the
' current type, and closes the form when that code matches a fixed value.
Imports Apollo
Imports CodeUtils
Imports Data
Imports Formatting
Imports Resources2
Imports SessionState

Namespace InvoiceEntry3

    Partial Friend Class InvoiceEntryForm
        Inherits Form

#Region "Windows Form Designer generated code "

#End Region

        ''' <summary>
        ''' Filled from AppState.LastRunStamp in ResetForm and then parsed back through mskDataReg
        ''' to compute the VAT date.
        ''' </summary>
        Private RegistrationDate As String

        Private Sub ResetForm()
            ConfigureGrids()
            IsDirty2 = False
            ' Both checks run, so when both flags are set the connected message wins because it is
            ' assigned second.
            If AppState.IsReportLocked Then LabelMESSAGGIO.Text = StringTable.GetString2(509758)
            If AppState.IsConnected Then LabelMESSAGGIO.Text = StringTable.GetString2(509974)
            ' All three amount fields get the same bounds, with AppState.Increment as maximum and
            ' AppState.MinimumValue as minimum; Convert.ToInt64 throws if either value cannot be
            ' converted.
            mskTotFattura.MaxNumber = Convert.ToInt64(AppState.Increment)
            mskTotFattura.MinNumber = Convert.ToInt64(AppState.MinimumValue)
            txtAltreRitenute.MaxNumber = Convert.ToInt64(AppState.Increment)
            txtAltreRitenute.MinNumber = Convert.ToInt64(AppState.MinimumValue)
            txtRitAcconto.MaxNumber = Convert.ToInt64(AppState.Increment)
            txtRitAcconto.MinNumber = Convert.ToInt64(AppState.MinimumValue)
            ' If the batch call returns False, CompanyName, CompanyAddress and ClientName keep
            ' whatever values they held before.
            If BatchRunner.RunUnorderedBatch("", True) Then
                ApolloAPI.sx_Go(1)
                CompanyName = ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim
                CompanyAddress = ApolloAPI.sx_GetString(StringTable.GetString2(104080))
                ClientName = ApolloAPI.sx_GetString(StringTable.GetString2(104088))
                ApolloAPI.sx_Close()
            End If
            lblTotImponibile.Text = ""
            lblTotImposta.Text = ""
            lblTotProg.Text = ""
            AttachmentName2 = ""
            AttachmentPath = ""
            cmdEraseAllegato.Visible = False
            cmdShowAllegato.Visible = False
            CheckDigit = StringTable.GetString2(46)
            Dim I As Short
            ' The counter runs 1 to 9 and subtracts 1, so grid rows 0 to 8 and LineDescriptions
            ' slots 0 to 8 are reset together. Columns 2 and 4 get the same string as the amount
            ' fields, and column 6 depends on AppState.IsAutoSave.
            For I = 1 To 9
                FlexConti.TextMatrix(I - 1, 0) = StringTable.GetString2(480)
                FlexConti.TextMatrix(I - 1, 1) = StringTable.GetString2(480)
                FlexConti.TextMatrix(I - 1, 3) = StringTable.GetString2(480)
                FlexConti.TextMatrix(I - 1, 5) = StringTable.GetString2(480)
                FlexConti.TextMatrix(I - 1, 2) = StringTable.GetString2(31134)
                FlexConti.TextMatrix(I - 1, 4) = StringTable.GetString2(31134)
                LineDescriptions(I - 1) = ""
                If AppState.IsAutoSave Then
                    FlexConti.TextMatrix(I - 1, 6) = StringTable.GetString2(8578)
                Else
                    FlexConti.TextMatrix(I - 1, 6) = StringTable.GetString2(1580)
                End If
                FlexConti.TextMatrix(I - 1, 7) = StringTable.GetString2(1580)
            Next I
            mskConto.Text = ""
            CeeMask.Text = StringTable.GetString2(360)
            mskDeskConto.Text = ""
            mskTotFattura.Text = StringTable.GetString2(31134)
            txtRitAcconto.Text = StringTable.GetString2(31134)
            txtAltreRitenute.Text = StringTable.GetString2(31134)
            txtCompensoRitAccto.Text = StringTable.GetString2(31134)
            mskNumFT.Text = ""
            mskDeskOp.Text = ""
            lblPeriodoIVA.Text = AppState.DisplayFooterText + StringTable.GetString2(59918) + AppState.PeriodEndText
            txtTypeDoc.Text = DocumentType2
            If DocumentType = StringTable.GetString2(135300) Then
                AccountCode = ""
            End If
            ' IsLoading stays True from here until the last line of the method.
            IsLoading = True
            CeeMask.Text = StringTable.GetString2(360)
            AppState.TableMode = 2
            ' DefaultVatDate and ImmediateVatDate are read with the same field id, so they receive
            ' the same value.
            If BatchRunner.OpenReportAmountColumnTable("", True) Then
                ApolloAPI.sx_Go(1)
                VatRegister = ApolloAPI.sx_GetString(StringTable.GetString2(320712))
                DefaultVatDate = ApolloAPI.sx_GetString(StringTable.GetString2(320724))
                VatRegisterCode = ApolloAPI.sx_GetString(StringTable.GetString2(410254))
                ProtocolCode = ApolloAPI.sx_GetString(StringTable.GetString2(410700))
                SenderCode = ApolloAPI.sx_GetString(StringTable.GetString2(93816))
                TaxCode = ApolloAPI.sx_GetString(StringTable.GetString2(233776))
                DeferredVatCode = ApolloAPI.sx_GetString(StringTable.GetString2(233752))
                ImmediateVatDate = ApolloAPI.sx_GetString(StringTable.GetString2(320724))
                ApolloAPI.sx_Close()
            End If
            ' sx_Go and the flag read run only when the table opened.
            Dim deferredFlag As String = ""
            If BatchRunner.RunUnorderedBatch("", True) Then
                ApolloAPI.sx_Go(1)
                deferredFlag = ApolloAPI.sx_GetString(StringTable.GetString2(425684)).Trim
                ApolloAPI.sx_Close()
            End If

            ' Or evaluates both sides; either the table flag or AppState.ReportOwnerText matching
            ' the same string turns deferred VAT on.
            If deferredFlag = StringTable.GetString2(106) Or AppState.ReportOwnerText = StringTable.GetString2(106) Then
                IsDeferredVat = True
            Else
                IsDeferredVat = False
            End If
            ' This first choice of Account uses the checkbox state left over from before; it is
            ' recomputed below after chkIVADifferita is set from IsDeferredVat, and that later
            ' assignment is the one that counts.
            Account = DefaultVatDate
            If chkIVADifferita.Checked Then
                Account = DeferredVatCode
            Else
                Account = ImmediateVatDate
            End If
            CheckDigit = StringTable.GetString2(64)
            AlternateMode = StringTable.GetString2(46)
            RegistrationDate = AppState.LastRunStamp
            DocumentDate = AppState.LastRunStamp
            txtDataIVA.Text = AppState.LastRunStamp
            mskDataReg.Text = RegistrationDate
            mskDataDoc.Text = DocumentDate
            lblTipoDoc.Text = StringTable.GetString2(509438)
            StatusBar1.Items(6).Text = StringTable.GetString2(485102)
            Dim pressi As String = ""
            Dim pressi1 As String = ""
            ' CDate parses with the current culture and throws if LastRunStamp is not a valid
            ' date.
            Dim newDat As Date = CDate(mskDataReg.Text)
            ' For the matching document type with RoundingMode above zero, the VAT date moves
            ' forward by RoundingMode months; AddMonths clamps to month end, so day 31 shifted
            ' into a 30-day month becomes day 30.
            If AppState.RoundingMode > 0 And Trim(DocumentType2) = StringTable.GetString2(132856) Then
                newDat = CDate(mskDataReg.Text).AddMonths(AppState.RoundingMode)
            End If
            pressi = (newDat.Month.ToString(StringTable.GetString2(498)))
            pressi1 = (newDat.Year.ToString(StringTable.GetString2(486)))
            ' Overwrites the LastRunStamp value set earlier with day, month and year of newDat
            ' joined by one separator string.
            txtDataIVA.Text = newDat.Day.ToString(StringTable.GetString2(498)) + StringTable.GetString2(666) + newDat.Month.ToString(StringTable.GetString2(498)) + StringTable.GetString2(666) + newDat.Year.ToString(StringTable.GetString2(486))
            ' For this document type deferred VAT is forced off and the checkbox's Enabled state
            ' is left as it was; other types follow IsDeferredVat and enable the checkbox.
            If Trim(DocumentType2) = StringTable.GetString2(132856) Then
                chkIVADifferita.Checked = False
            Else
                If IsDeferredVat Then
                    chkIVADifferita.Checked = True
                Else
                    chkIVADifferita.Checked = False
                End If
                chkIVADifferita.Enabled = True
            End If
            If chkIVADifferita.Checked Then
                Account = DeferredVatCode
            Else
                Account = ImmediateVatDate
            End If
            If BatchRunner.OpenReportTertiaryTable("", True) Then
                ' Key, code and description all start as Account; the text boxes show whatever
                ' vatCode and vatDescription hold after FindRecord.
                Dim vatDescription As String = Account
                Dim lookupKey As String = vatDescription
                Dim vatCode As String = vatDescription
                RecordLookup.FindRecord(lookupKey, vatCode, vatDescription, True)
                txtCodiceIVA.Text = vatCode
                txtDescrizioneIVA.Text = vatDescription
                ApolloAPI.sx_Close()

            End If
            Dim I1 As Short
            ' Every accrual row gets the registration date in column 3 and AppState.CurrencySymbol
            ' in column 4; the Short counter limits this to 32767 rows.
            For I1 = 0 To FlexRatei.RowCount - 1
                FlexRatei.TextMatrix(I1, 3) = mskDataReg.Text
                FlexRatei.TextMatrix(I1, 4) = AppState.CurrencySymbol
            Next I1
            chkRatei.Checked = False
            IsLoading = False
        End Sub

        Private Sub LoadLastDocument()
            Dim queryText As String
            Dim lastDate As String
            Dim recordCount As Integer
            Dim firstRecord As Integer
            Dim newField As String
            Dim str As String = StringTable.GetString2(894)

            ' The result of the open call is not checked here, unlike the reads in ResetForm.
            BatchRunner.OpenDocumentTable("", True)
            ApolloAPI.sx_GoBottom()

            ' Read from the last record before any index order is set; its normalized form becomes
            ' the input to IncrementWithLimits at the end.
            Dim tt As String = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
            str = AmountFormatter.NormalizeTextSafe(tt)
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
            ' Pads with five spaces and keeps the first five characters, giving a fixed-width key:
            ' a two-character type gains three trailing spaces, and a longer one is cut to five.
            newField = Mid$(DocumentType2 & Space(5), 1, 5)
            queryText = StringTable.GetString2(485142) & newField & StringTable.GetString2(1978)
            firstRecord = ApolloAPI.sx_Query(queryText)
            recordCount = ApolloAPI.sx_QueryRecCount()
            LastDocumentDate = ""
            ' When no record matches, LastDocumentDate stays empty. Otherwise the stored value is
            ' cut into parts of 2, 2 and 4 characters, which are joined with the same separator
            ' used for txtDataIVA.
            If recordCount > 0 Then
                ApolloAPI.sx_GoBottom()
                lastDate = ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                LastDocumentDate = Mid$(lastDate, 1, 2) & StringTable.GetString2(666) & Mid$(lastDate, 3, 2) & StringTable.GetString2(666) & Mid$(lastDate, 5, 4)
            End If
            ApolloAPI.sx_Close()
            AccountCode = AmountFormatter.IncrementWithLimits(str)
            ' When the derived code equals this value, the form hides, marks itself as closed by
            ' escape and closes.
            If AccountCode = StringTable.GetString2(30804) Then
                Visible = False
                ClosedByEscape = True
                Close()
            End If
        End Sub

    End Class
End Namespace
