' Loads and shows withholding amounts for an invoice entry, switches the form into view-only or
' delete mode, and sends each row update to the save routine that fits the current mode.
' SetModCancella puts the form into delete mode: it sets the neighbour number buttons, loads the
' invoice, and copies DocTypeCode into txtTypeDoc. LoadWithholdingFields later reads txtTypeDoc to
' pick its link tag. The previous and next buttons pass the chosen number out through
' AppState.ExportPath and hide the form. CanDeleteRow and IsReadOnly, set by the mode routines,
' decide what ProcessRowUpdate does.
Imports System.ComponentModel
Imports Apollo.ApolloAPI
Imports AmountTools
Imports ClinicLedger
Imports Data
Imports DataFileTools
Imports Formatting
Imports SessionState

Namespace InvoiceForms
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' SetModCancella copies this into txtTypeDoc after the invoice is loaded.
    ''' </summary>
    Public DocTypeCode As String

    Public Sub LoadWithholdingFields(fs As String)
        Dim ImpSoggRitenuta As Decimal
        Dim ImpAltreRit As Decimal
        Dim t As String
        Dim ff As String
        Dim CodTipoDoc4 As String
        Dim TagLinkTipoDoc As String
        Dim TemcpDoc As String

        ' Pads with four spaces and keeps the first four characters, so "EC" becomes "EC  " and
        ' longer codes are cut. An empty box gives four spaces, which matches no case and leaves
        ' the tag empty.
        CodTipoDoc4 = Mid(txtTypeDoc.Text + Space(4), 1, 4)
        TagLinkTipoDoc = ""

        Select Case CodTipoDoc4
            Case "ECFA"
                TagLinkTipoDoc = "FPDSWCLTAL11"

            Case "ECFR"
                TagLinkTipoDoc = "FPDSWCLTAL22"

            Case "ECPA"
                TagLinkTipoDoc = "FPDSWCLTAL55"

            Case "ECPR"
                TagLinkTipoDoc = "FPDSWCLTAL66"
        End Select

        sx_Select(BatchRunner.LastIndexThird)

        ' "And" evaluates both operands. In the inventory branch the lookup key is the formatted
        ' progress number plus two spaces, and fs is replaced. Otherwise fs is joined to a code
        ' key built from NumberPrefix and the link tag, then trimmed.
        If AppState.IsInventoryTracked And sx_TagArea("AILRkody") > 0 Then
            fs = AmountFormatter.FormatNumberText(ProgressText)
            sx_SetOrder(sx_TagArea("AILRkody"))
            TemcpDoc = fs + Space(2)
        Else

            sx_SetOrder(sx_TagArea("PCCPkody"))
            TemcpDoc = LedgerOperations.BuildCodeKey(NumberPrefix, TagLinkTipoDoc)
            TemcpDoc = Trim(fs + TemcpDoc)
        End If

        ' If the seek finds a record, both amounts are shown; if not, all three withholding label
        ' and box pairs are hidden.
        If sx_Seek(TemcpDoc) Then

            t = "imp_sogg_rit"

            ff = sx_GetString(t)

            ' Takes the 9 characters that start at position 8 of the field text. Val gives 0 when
            ' the normalised text is not numeric.
            ImpSoggRitenuta = Val(AmountFormatter.NormalizeDecimalText(Mid(ff, 8, 9)))

            t = "importo"

            ff = sx_GetString(t)

            ImpAltreRit = Val(AmountFormatter.NormalizeDecimalText(Mid(ff, 8, 9)))

            txtRitAcconto.Text = AmountFormatter.FormatDecimal(ImpSoggRitenuta, 2)
            txtRitAcconto.Visible = True
            lblRitAcconto.Visible = True

            lblImpSoggRit.Visible = True
            txtImpSoggRitenuta.Visible = True
            lblImpSoggRit.Visible = True

            Me.txtAltreRitenute.Text = AmountFormatter.FormatDecimal(ImpAltreRit, 2)
            Me.txtAltreRitenute.Visible = True
            Me.lblAltreRitenute.Visible = True
        Else
            txtRitAcconto.Visible = False
            lblRitAcconto.Visible = False

            Me.txtAltreRitenute.Visible = False
            Me.lblAltreRitenute.Visible = False

            Me.txtImpSoggRitenuta.Visible = False
            Me.lblImpSoggRit.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Disables the input frames and hides the action buttons. Setting IsReadOnly also makes
    ''' ProcessRowUpdate do nothing.
    ''' </summary>
    Sub SoloVisualizza()
        _SSTabExtra_TabPage0.Enabled = False
        _SSTabExtra_TabPage1.Enabled = False
        frameClifornitore.Enabled = False
        FrameDataIVA.Enabled = False
        FrameNumProg.Enabled = False
        cmdCancella.Visible = False
        Me.cmdSaveBollaCarico.Visible = False
        cmdOK.Visible = False
        cmdAnnotazioni.Visible = False
        FrameData.Enabled = False
        cmdAllegaIns.Visible = False
        cmdEraseAllegato.Visible = False
        IsReadOnly = True
        FrameProtIVA.Enabled = False
        FlexConti.ReadOnly = True
        Call AppHelpers.SetControlsEnabled(frameTotFattura, False)
    End Sub
    Private Sub OnPrevNumberClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrecNum.Click

        ClosedWithEscape = True

        ' ExportPath carries the chosen neighbour number; SetModCancella clears it beforehand. The
        ' form is hidden, not closed.
        AppState.ExportPath = btnPrecNum.Text
        Me.Hide()

    End Sub
    Private Sub OnNextNumberClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNextNum.Click

        ClosedWithEscape = True

        AppState.ExportPath = btnNextNum.Text
        Me.Hide()

    End Sub

    Sub SetModCancella()

        frameAvantiDietro.Visible = True
        btnPrecNum.Text = "0"
        ' For ProgressText "15" the buttons read "14" and "16". For "1" or less the previous
        ' button stays "0".
        If Val(ProgressText) > 1 Then btnPrecNum.Text = (Val(ProgressText) - 1).ToString(AppState.NumberFormat)
        btnNextNum.Text = (Val(ProgressText) + 1).ToString(AppState.NumberFormat)

        AppState.ExportPath = ""

        Me.Text = "Cancellazione Registrazione"

        Me.cmdCancella.Visible = True
        IsReadOnly = False
        CanClearRow = False
        CanDeleteRow = True
        IsAttachmentLoaded = False
        HasChanges = False
        PendingNote = ""
        StatusBar1.Items(7).Text = "Reg.Prot "
        StatusBar1.Items(7).AutoSize = True

        ' Only action codes "F" and "N" replace the delete-mode title.
        If ActionCode = "F" Then
            Me.Text = "Fatture da ricevere"
        End If
        If ActionCode = "N" Then
            Me.Text = "Note di credito da ricevere"
        End If

        Call ConfigureFlexGrids()

        LoadInvoice()

        IsLoading = False
        IsAttachmentChanged = False

        Call RecalculateGrid(False, 0)

        AllegatoPath = ""

        ' The attachment buttons are shown only when AttachmentName is not blank.
        If Trim(AttachmentName) = "" Then
            Me.cmdEraseAllegato.Visible = False
            Me.cmdShowAllegato.Visible = False
        Else
            Me.cmdEraseAllegato.Visible = True
            Me.cmdShowAllegato.Visible = True
        End If
        txtTypeDoc.Text = DocTypeCode

        ' The form closes in this case whatever RunImport returns. A single record entry, holding
        ' the progress text, "PROT" and the archive document type, is exported only when the
        ' import succeeds and AppState.IsReadOnly is set.
        If ExcludeCompetence And ActionCode = "F" Then
            If RunImport(True, False) Then
                If AppState.IsReadOnly Then
                    Dim archiveId As Object = FileHelper.BuildStampedName(AppState.ArchiveKey)
                    Dim entries As New List(Of FileHelper.RecordEntry)
                    Dim entry As New FileHelper.RecordEntry
                    entry.Title = mskProgress.Text
                    entry.Detail = "PROT"
                    entry.Note = AppState.ArchiveDocumentType
                    entries.Add(entry)
                    FileHelper.ExportRecords(CStr(archiveId), entries)
                End If

            End If
            Me.Close()
        End If
    End Sub

    Private Sub OnAmountValidating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles AmountBox.Validating

        Dim tx As String = AmountBox.Text.Trim
        ' Only "!!!!!", "TMP00", "PROT" or an empty box are kept, after trimming; any other text,
        ' such as "abc", becomes "!!!!!".
        If tx <> "!!!!!" And tx <> "TMP00" And tx <> "" And tx <> "PROT" Then
            tx = "!!!!!"
        End If
        AmountBox.Text = tx

    End Sub

    Private Sub OnPlaceholderEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mskTotFattura.TextChanged

    End Sub

    ''' <summary>
    ''' SetModCancella sets CanDeleteRow, so in delete mode rows go to SaveWithholding and otherwise
    ''' to SaveInvoice.
    ''' </summary>
    Private Sub ProcessRowUpdate(ByRef row As Integer)

        If IsReadOnly Then Exit Sub

        If CanDeleteRow Then

            Call SaveWithholding(row)

        Else
            Call SaveInvoice(row)
        End If

    End Sub

End Class
End Namespace
