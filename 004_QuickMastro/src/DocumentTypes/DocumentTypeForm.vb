' Lists commercial document types in a combo and hands the chosen one back through public fields.
' The constructor fills the combo from a fixed list and then from two database tables. OK or Enter
' sends the typed text through SCEGLI_TIPO_DOCUMENTO_COMMERCIALE, which cuts it to a
' five-character code, rejects codes barred by AppState flags and looks it up among the combo
' items. On a match it stores the code in SelectedDocType, sets _resultCode to 13 and closes,
' while Escape leaves 27 and closes.
Imports ControlTheming
Imports SessionState

Namespace DocumentTypes
Partial Friend Class DocumentTypeForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Outcome read after the form closes: 27 (the Escape key code) means no choice, and 13 (the
    ''' Enter key code) is set only when a typed code matched a combo item.
    ''' </summary>
    Public _resultCode As Short = 27
    ''' <summary>
    ''' Filled only on a successful match, with the item's trimmed code; otherwise it keeps whatever
    ''' it held before.
    ''' </summary>
    Public SelectedDocType As String
    ''' <summary>
    ''' Chooses the layout path in the Shown handler and must be set before the form is shown.
    ''' </summary>
    Public _useClassicTheme As Boolean = False
    ''' <summary>
    ''' Caption shared by every message box this form raises.
    ''' </summary>
    Private ReadOnly cCAPTION As String = Resources2.StringTable.GetString2(1720)

    Public Sub New()
        MyBase.New()
        'Questa chiamata è richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Runs after InitializeComponent because it adds items to cTipoDoc, which must exist by
        ' then.
        Call FOR_SET_COMBO()
    End Sub
    Private Sub cmdHELP_FAE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHELP_FAE.Click
        Dim cTESTO As String
        cTESTO = "eWay Bill - Complementary document for informative purposes.pdf"
        ' The bare relative name is opened through the shell's file association, so it resolves
        ' against the process's current working directory.
        System.Diagnostics.Process.Start(cTESTO)
    End Sub
    Private Sub cmdHELP_FAES_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHELP_FAES.Click
        Dim cTESTO As String
        cTESTO = AppState.PathSeparatorPrefix & "DOCUMENTI_QUICKm\Caratteristiche xml - readme.pdf"
        cTESTO = "DOCUMENTI_QUICKm\Caratteristiche xml - readme.pdf"
        ' Only the second assignment reaches Process.Start, so the relative path is the one
        ' opened.
        System.Diagnostics.Process.Start(cTESTO)
    End Sub

    Private Sub cmdHELP_FAI_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHELP_FAI.Click
        Dim cTESTO As String
        cTESTO = "eWay Bill - Complementary document for informative purposes.pdf"
        System.Diagnostics.Process.Start(cTESTO)
    End Sub

    Private Sub cmdHELP_FARC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHELP_FARC.Click
        Dim cTESTO As String
        cTESTO = "Riepilogo Versamenti IVA - Quadro VP.pdf"
        System.Diagnostics.Process.Start(cTESTO)
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Call SCEGLI_TIPO_DOCUMENTO_COMMERCIALE()
    End Sub

    ''' <summary>
    ''' The classic theme sizes the form from AppState values and paints it with the header colour.
    ''' When that colour counts as dark at threshold 175, control text is switched to white.
    ''' Otherwise positioning is left to PositionForm's automatic mode.
    ''' </summary>
    Private Sub SceltaTipoDocumento_Shown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Shown
        If _useClassicTheme = True Then
            AppUtilities.PositionForm(Me, AppState.FrameWidth, AppState.ItemCount, False)
            Me.BackColor = AppState.HeaderColor
            If AppUtilities.IsDarkColor(AppState.HeaderColor, 175) Then
                Call AppUtilities.AutoForeColorControls(Me, Color.White, AppState.HeaderColor)
            End If
        Else
            AppUtilities.PositionForm(Me, 0, 0, True)
        End If
        ' Focus goes to the combo so the user can type a code straight away.
        cTipoDoc.Focus()
    End Sub
    Private Sub SCEGLI_TIPO_DOCUMENTO_COMMERCIALE()
        Dim COD_TIPO_DOC_COMMERCIALE As String
        ' Upper-cases the text and pads or cuts it to exactly five characters, so "nc" becomes "NC
        ' " and "C18 91" becomes "C18 9". That is why the code lists below, and the item match,
        ' all use five-character values.
        cTipoDoc.Text = Mid(UCase(cTipoDoc.Text) & Space(5), 1, 5)
        COD_TIPO_DOC_COMMERCIALE = cTipoDoc.Text

        ' Each enabled AppState flag bars its own set of codes. The checks run in this order, and
        ' the first hit shows a message and leaves the form open with _resultCode unchanged.
        If AppState.IsLandscape Then
            Select Case COD_TIPO_DOC_COMMERCIALE
                Case "FC   ", "RE   ", "PRE  ", "PF   ", "BCA20"
                    RalveTra.MsgBoxOverrides.MsgBox("Il documento " & COD_TIPO_DOC_COMMERCIALE & " non è gestito" & vbCrLf & "in questa combo.", MsgBoxStyle.Information, cCAPTION)
                    Exit Sub
            End Select
        End If

        If AppState.ShowPageNumbers Then
            Select Case COD_TIPO_DOC_COMMERCIALE
                Case "FCA  ", "CLIE ", "SPE  ", "NC   ", "BCA21"
                    RalveTra.MsgBoxOverrides.MsgBox("Il documento " & COD_TIPO_DOC_COMMERCIALE & " non è gestito" & vbCrLf & "in questa combo.", MsgBoxStyle.Information, cCAPTION)
                    Exit Sub
            End Select
        End If

        If AppState.ShowLogo Then
            Select Case COD_TIPO_DOC_COMMERCIALE
                Case "DDT  ", "BT   ", "VG   ", "PAR  ", "BCA22"
                    RalveTra.MsgBoxOverrides.MsgBox("Il documento " & COD_TIPO_DOC_COMMERCIALE & " non è gestito" & vbCrLf & "in questa combo.", MsgBoxStyle.Information, cCAPTION)
                    Exit Sub
            End Select
        End If

        If AppState.ShowDateStamp Then
            Select Case COD_TIPO_DOC_COMMERCIALE
                Case "AP   ", "BTF  ", "BCA19", "PER  ", "C18 9"
                    RalveTra.MsgBoxOverrides.MsgBox("Il documento " & COD_TIPO_DOC_COMMERCIALE & " non è gestito" & vbCrLf & "in questa combo.", MsgBoxStyle.Information, cCAPTION)
                    Exit Sub
            End Select
        End If

        ' RE and BCA20 are also barred under IsLandscape, so when that flag is on too, its generic
        ' message appears instead of this one.
        If AppState.IsSecureMode Then
            Select Case COD_TIPO_DOC_COMMERCIALE
                Case "RE   "
                    RalveTra.MsgBoxOverrides.MsgBox("Menu solo per Autore", MsgBoxStyle.Information, cCAPTION) : Exit Sub
                Case "BCA20"
                    RalveTra.MsgBoxOverrides.MsgBox("Menu solo per Autore", MsgBoxStyle.Information, cCAPTION) : Exit Sub
            End Select
        End If

        If AppState.IsReportLocked Or AppState.IsConnected Then
            Select Case COD_TIPO_DOC_COMMERCIALE
                Case "BCA20", "RE   "
                    RalveTra.MsgBoxOverrides.MsgBox("Il documento " & COD_TIPO_DOC_COMMERCIALE & " non è gestito" & vbCrLf & "in questa combo.", MsgBoxStyle.Information, cCAPTION) : Exit Sub
            End Select
        End If

        Dim ELEMENTO As String
        ' Compares only the first five characters of each item. A database row is therefore
        ' selectable only when its own code fills those five positions before the two-space gap.
        For Each ELEMENTO In cTipoDoc.Items
            If COD_TIPO_DOC_COMMERCIALE = Mid(ELEMENTO, 1, 5) Then
                ' The item's own code goes back, up to its two-space gap and trimmed, so a caller
                ' receives "NC", not "NC   ", and the whole "C18 91".
                SelectedDocType = Trim(Split(ELEMENTO, Space(2))(0)) & ""
                _resultCode = 13
                Me.Close() : Exit Sub
            End If
        Next

        ' Reached when no item starts with the code; the form stays open for another try.
        RalveTra.MsgBoxOverrides.MsgBox("Il documento selezionato non risulta trattabile.", MsgBoxStyle.Information, cCAPTION)
    End Sub

    Private Sub FOR_SET_COMBO()
        Dim COD_TIPO_DOC_COMMERCIALE As String
        Dim cDESCRIZIONE As String
        Dim cNOME_FILE As String

        ' Starts in the cancelled state, so closing without a valid choice reports 27.
        _resultCode = 27

        ' Each entry is a five-character code, two spaces, then the description. Selection depends
        ' on that layout: it matches the first five characters and splits on the two-space gap.
        cTipoDoc.Items.Add("BU   " & Space(2) & "BUDGET")
        cTipoDoc.Items.Add("FC   " & Space(2) & "FATTURA COMMERCIALE")
        cTipoDoc.Items.Add("FCA  " & Space(2) & "FATTURAZIONE CONTRATTO DI ASSISTENZA")
        cTipoDoc.Items.Add("DDT  " & Space(2) & "DOCUMENTO DI TRASPORTO")
        cTipoDoc.Items.Add("AP   " & Space(2) & "ANTICIPO")
        cTipoDoc.Items.Add("PF   " & Space(2) & "PROFORMA")
        cTipoDoc.Items.Add("NC   " & Space(2) & "NOTA DI CREDITO")
        cTipoDoc.Items.Add("PAR  " & Space(2) & "PARCELLA")
        cTipoDoc.Items.Add("PER  " & Space(2) & "PERFORMANCE")
        cTipoDoc.Items.Add("PRE  " & Space(2) & "PREVENTIVO")
        cTipoDoc.Items.Add("SPE  " & Space(2) & "SPESE DOCUMEN.")
        cTipoDoc.Items.Add("VG   " & Space(2) & "VG ORBIS SRL COMMESSE")
        cTipoDoc.Items.Add("BCA19" & Space(2) & "DICH.CREDITO CESSIONE A SOC. DI LEASING")
        cTipoDoc.Items.Add("BCA20" & Space(2) & "DICH.CREDITO CESSIONE A FACTOR")
        cTipoDoc.Items.Add("BCA21" & Space(2) & "DICH.CREDITO CESSIONE A SOC. DI LEASING (IN BLACK-LIST)")
        cTipoDoc.Items.Add("BCA22" & Space(2) & "DICH.CREDITO CESSIONE A FACTOR (IN BLACK-LIST)")
        cTipoDoc.Items.Add("C18 91" & Space(2) & "CORRISP.DISTACCO DI F.P. PER E-COMMERCE (DAL P.O.S.)")
        cTipoDoc.Items.Add("RE   " & Space(2) & "RECEIPT")
        cTipoDoc.Items.Add("CLIE " & Space(2) & "COPIA CLIENTE")
        cTipoDoc.Items.Add("BT   " & Space(2) & "BOOKING.COM SCONTRINO")
        cTipoDoc.Items.Add("BTF  " & Space(2) & "BOOKING.COM FATTURA")
        cTipoDoc.Items.Add("BTFT " & Space(2) & "BOOKING.COM INVOICE")
        cTipoDoc.Items.Add("TT   " & Space(2) & "tORDER.COM SCONTRINO")
        cTipoDoc.Items.Add("TTF  " & Space(2) & "tORDER.COM FATTURA")

        ' RMK keeps the same code either way; only its description follows IsArchiveEnabled.
        If AppState.IsArchiveEnabled Then
            cTipoDoc.Items.Add("RMK  " & Space(2) & "RIEPILOGO MULTIATTIVITA'")
        Else
            cTipoDoc.Items.Add("RMK  " & Space(2) & "RIEPILOGATIVO PASS-PARTOUT")
        End If
        cTipoDoc.Items.Add("PSPH " & Space(2) & "DOMANDA ALLOGGIO")
        cTipoDoc.Items.Add("PSPC " & Space(2) & "STEMPIGLIATURA DOCUMENTI DI SOGGIORNO")
        cTipoDoc.Items.Add("PSPP " & Space(2) & "CONTO_ALLOGGIO")
        cTipoDoc.Items.Add("PSME " & Space(2) & "MOVIMENTO EXTRA")
        cTipoDoc.Items.Add("PSAD " & Space(2) & "DETTAGLIO OSPITI")
        cTipoDoc.Items.Add("BWE  " & Space(2) & "BEECOMM FATTURA ELETTRONICA")
        cTipoDoc.Items.Add("ATT  " & Space(2) & "GIANNI VERDI BIGLIETTI")

        ' Appends rows from the first table after the fixed entries, reading until the end-of-file
        ' call returns nonzero.
        Data.BatchRunner.RunOrderedGroupBatch("", True)
        Apollo.ApolloAPI.sx_GoTop()
        Do While Apollo.ApolloAPI.sx_Eof() = 0
            COD_TIPO_DOC_COMMERCIALE = Apollo.ApolloAPI.sx_GetString("cod_tipo_doc_pre")
            cDESCRIZIONE = Apollo.ApolloAPI.sx_GetString("descrizione").TrimEnd()
            cNOME_FILE = Apollo.ApolloAPI.sx_GetString("nome_file")

            ' Codes starting BCA1 or BCA2 from this table are skipped; the fixed BCA19 to BCA22
            ' entries above stay in the list.
            If Not Mid(COD_TIPO_DOC_COMMERCIALE, 1, 4) = "BCA1" _
            And Not Mid(COD_TIPO_DOC_COMMERCIALE, 1, 4) = "BCA2" Then
                cTipoDoc.Items.Add(COD_TIPO_DOC_COMMERCIALE & Space(2) & cDESCRIZIONE)
            End If

            Apollo.ApolloAPI.sx_Skip(1)
        Loop
        ' Closes this cursor before the next table is opened.
        Apollo.ApolloAPI.sx_Close()

        Data.BatchRunner.OpenReportSummaryTextTable("", True)
        Apollo.ApolloAPI.sx_GoTop()

        If (Not Apollo.ApolloAPI.sx_Eof()) <> 0 Then
            Do
                COD_TIPO_DOC_COMMERCIALE = Apollo.ApolloAPI.sx_GetString("cod_tipo_doc_pre")
                cDESCRIZIONE = Apollo.ApolloAPI.sx_GetString("descrizione").TrimEnd()
                cNOME_FILE = Apollo.ApolloAPI.sx_GetString("nome_file")
                ' Rows from the second table are added without the BCA filter.
                cTipoDoc.Items.Add(COD_TIPO_DOC_COMMERCIALE & Space(2) & cDESCRIZIONE)

                ' Selects PrimaryCursor3 before moving, so the skip and the end check that follows
                ' act on that cursor.
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.PrimaryCursor3)
                Apollo.ApolloAPI.sx_Skip(1)

                ' The loop tests for end of file after each skip, so the first row is read before
                ' any end check inside the loop.
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
            Loop
        End If
        Apollo.ApolloAPI.sx_Close()

        ' Index 25 is the PSPH entry, because 24 fixed items plus RMK occupy indexes 0 to 24 ahead
        ' of it, whatever the tables return.
        cTipoDoc.SelectedIndex = 25
    End Sub
    Private Sub SceltaTipoDocumento_QueryUnload(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
        End If
        ' Cancel is written back exactly as read, so this handler never blocks closing, whatever
        ' the close reason.
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub cTipoDoc_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cTipoDoc.KeyPress
        ' Upper-cases letters as they are typed; selection upper-cases again, so pasted text is
        ' matched the same way.
        If Char.IsLetter(eventArgs.KeyChar) Then
            eventArgs.KeyChar = Char.ToUpper(eventArgs.KeyChar)
        End If
    End Sub

    Private Sub SceltaTipoDocumento_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = CShort(eventArgs.KeyCode)
        Dim Shift As Short = CShort(CInt(eventArgs.KeyData) \ &H10000)
        ' Escape closes with the cancel code, and Enter runs the same selection as the OK button.
        If KeyCode = 27 Then
            _resultCode = 27
            Me.Close()
        ElseIf KeyCode = 13 Then
            Call SCEGLI_TIPO_DOCUMENTO_COMMERCIALE()
        End If
    End Sub
End Class
End Namespace
