' Collects the options for a ledger report and hands them back through public fields and
' _exitCode. The constructor presets the date range from AppState and fills the document-type and
' ledger combos from Apollo API cursors. Print and Video each check that both ledger codes are
' present and in order. They then copy the control values into the fields, set _exitCode to 0 and
' hide the form. Cancel, Escape or a user close while the form is visible set _exitCode to 27
' instead.
Imports QuickMastro
Imports QuickMastro.SupportFunctions
Imports ControlTheming
Imports Data
Imports SessionState

Namespace LedgerReports.Dialogs
Partial Friend Class LedgerPrintForm
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Read only in the Shown handler: True applies the AppState placement and colours, False uses
	''' default placement. The constructor resets it to False, so it must be set after construction
	''' and before the form is shown.
	''' </summary>
	Public _useCustomColors As Boolean
    'INDICA IL RITORNO AL MENU PRINCIPALE
    Public _exitCode As Short
    'VARIABILI DA PASSARE ALLA REPORT
    Public _startDateText As String 'Data iniziale (gg/mm/aa)
    Public _endDateText As String 'Data finale (gg/mm/aa)
    Public _startLedger As String 'Codice Mastro di inizio
    Public _endLedger As String 'Codice Mastro di fine
    Public _openingBalanceFlag As Boolean 'Saldo Apertura
    Public _zeroBalanceFlag As Boolean 'Saldi Zero
    Public _progressiveFlag As Boolean 'Progressivo
    ''' <summary>
    ''' Set to "0" by Print and "1" by Video, so it records which button accepted the options.
    ''' </summary>
    Public _reportName As String
    ''' <summary>
    ''' A "T"/"F" string rather than a Boolean; Video always stores "F".
    ''' </summary>
    Public _newPageFlag As String 'New Page
    Public _alphabeticFlag As String 'Ordine Alfabetico
    Public _docType As String 'Tipo Documento
    Public _pageNumberEnabled As Boolean 'Stampa Pagine
    ''' <summary>
    ''' Parsed from txtNumPag only by Print when page numbering is checked, otherwise 0; Video
    ''' leaves it as it was.
    ''' </summary>
    Public _pageNumber As Short 'Pagina di inizio
    Public _counterpartFlag As Boolean 'Contropartita
    Public _vatProtectedFlag As Boolean 'Stampa Protocolli IVA
    Public _totalsOnlyFlag As Boolean 'Mostra solo Totali

    ''' <summary>
    ''' The ledger codes are the first three characters of each combo item, where ComboMastro places
    ''' the padded code. If page numbering is on and the page text is not a valid Short, this warns
    ''' and returns before hiding. The dialog then stays open with _exitCode unchanged, while the
    ''' fields already copied keep their new values.
    ''' </summary>
    Private Sub SavePrintOptions()
        _startDateText = mskData1.Text
        _endDateText = mskData2.Text
        _startLedger = Mid(comboMastroStart.Text, 1, 3)
        _endLedger = Mid(comboMastroEnd.Text, 1, 3)
        ' Converting a CheckState to Boolean gives True for Checked and Indeterminate, and False
        ' only for Unchecked.
        _progressiveFlag = (chkProgressivo.CheckState)
        _openingBalanceFlag = (chkSaldoApertura.CheckState)
        _zeroBalanceFlag = (chkSaldiZero.CheckState)
        _reportName = "0"
        ' The text is padded, cut to five characters and trimmed, leaving the code. For example,
        ' "FTV   FATTURE EMESSE" gives "FTV", and "Tutti  TUTTI I MOVIMENTI" gives "Tutti", which
        ' the next line turns into an empty string.
        _docType = Trim(Mid(cTipoDoc.Text & Space(5), 1, 5))
        If UCase(_docType) = "TUTTI" Then _docType = ""
        If chkNewPage.Checked Then
            _newPageFlag = "T"
        Else
            _newPageFlag = "F"
        End If
        If chkAlfabetico.Checked Then
            _alphabeticFlag = "T"
        Else
            _alphabeticFlag = "F"
        End If
        If chkNumPage.CheckState = CheckState.Checked Then
            _pageNumberEnabled = True
            'PAGINA DI INIZIO
            If Not Short.TryParse(txtNumPag.Text, _pageNumber) Then
                MsgBox("Numero pagina non valido!", MsgBoxStyle.Exclamation, CAPTION)
                Exit Sub
            End If
        Else
            _pageNumberEnabled = False
            _pageNumber = 0
        End If
        If chkSoloTotali.Checked Then
            _totalsOnlyFlag = True
        Else
            _totalsOnlyFlag = False
        End If
        _counterpartFlag = (chkContropartite.CheckState)
        If chkProtIVA.Checked Then
            _vatProtectedFlag = True
        Else
            _vatProtectedFlag = False
        End If
        'CONTINUA CON LA STAMPE
        _exitCode = 0
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Same copying as SavePrintOptions, but without page numbering. _pageNumberEnabled and
    ''' _pageNumber keep their previous values, new page is forced to "F", and _reportName becomes
    ''' "1".
    ''' </summary>
    Private Sub SaveVideoOptions()
        _newPageFlag = "F"
        _startDateText = mskData1.Text
        _endDateText = mskData2.Text
        _startLedger = Mid(comboMastroStart.Text, 1, 3)
        _endLedger = Mid(comboMastroEnd.Text, 1, 3)
        _progressiveFlag = chkProgressivo.Checked
        _openingBalanceFlag = chkSaldoApertura.Checked
        _zeroBalanceFlag = chkSaldiZero.Checked
        _reportName = "1"
        _docType = Trim(Mid(cTipoDoc.Text & Space(5), 1, 5))
        If UCase(_docType) = "TUTTI" Then _docType = ""
        If chkAlfabetico.Checked Then
            _alphabeticFlag = "T"
        Else
            _alphabeticFlag = "F"
        End If
        If chkSoloTotali.Checked Then
            _totalsOnlyFlag = True
        Else
            _totalsOnlyFlag = False
        End If
        _counterpartFlag = chkContropartite.Checked
        If chkProtIVA.Checked Then
            _vatProtectedFlag = True
        Else
            _vatProtectedFlag = False
        End If
        'CONTINUA CON LA STAMPE
        _exitCode = 0
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Setting 27 before closing makes the result independent of how FormClosing classifies this
    ''' close.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        'ANNULLA
        _exitCode = 27
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both combos need a non-blank code in their first three characters, and the start code may
    ''' not be numerically greater than the end code.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        'CONTROLLO PER UNA SELEZIONE APPROPRIATA
        'PER PASSARE LE OPZIONI ALLA FORM DELLA STAMPA
        If (Len(Trim(Mid(comboMastroStart.Text, 1, 3))) > 0) And (Len(Trim(Mid(comboMastroEnd.Text, 1, 3))) > 0) Then
            ' Val compares numbers, not text. Start "9" and end "10" give 9 and 10 and pass,
            ' whereas a string comparison would put "9" after "10" and reject them.
            If Val(Mid(comboMastroStart.Text, 1, 3)) > Val(Mid(comboMastroEnd.Text, 1, 3)) Then
                MsgBox("Conti mastro non validi!", MsgBoxStyle.Exclamation, CAPTION)
            Else
                SavePrintOptions()
            End If
        Else
            MsgBox("Nessuna opzione è stata selezionata!", MsgBoxStyle.Exclamation, CAPTION)
        End If
    End Sub

    ''' <summary>
    ''' Same checks as Print, but accepted options go to SaveVideoOptions.
    ''' </summary>
    Private Sub cmdVideo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdVideo.Click
        'CONTROLLO PER UNA SELEZIONE APPROPRIATA
        'PER PASSARE LE OPZIONI ALLA FORM DELLA STAMPA
        If (Len(Trim(Mid(comboMastroStart.Text, 1, 3))) > 0) And (Len(Trim(Mid(comboMastroEnd.Text, 1, 3))) > 0) Then
            If Val(Mid(comboMastroStart.Text, 1, 3)) > Val(Mid(comboMastroEnd.Text, 1, 3)) Then
                MsgBox("Conti mastro non validi!", MsgBoxStyle.Exclamation, CAPTION)
            Else
                SaveVideoOptions()
            End If
        Else
            MsgBox("Nessuna opzione è stata selezionata!", MsgBoxStyle.Exclamation, CAPTION)
        End If
    End Sub

    ''' <summary>
    ''' Uppercases hand-typed text so that a code such as "ftv" matches the uppercase codes in the
    ''' list. e.Cancel keeps its incoming value, so this never holds focus.
    ''' </summary>
    Private Sub cTipoDoc_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cTipoDoc.Validating
        Dim Cancel As Boolean = e.Cancel
        cTipoDoc.Text = UCase(cTipoDoc.Text)
        e.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Escape (character 27) sets the cancel code and closes the form. Zeroing KeyAscii then marks
    ''' the key as handled so it goes no further. Any other key is passed back unchanged.
    ''' </summary>
    Private Sub LedgerPrintForm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            _exitCode = 27
            KeyAscii = 0
            Me.Close()
        End If
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub LedgerPrintForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub LedgerPrintForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = e.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = e.CloseReason
        ' A close while shown returns exit code 27; the close that ends the dialog after Print or
        ' Video hid it (Mono raises one) keeps the code they set.
        If UnloadMode = System.Windows.Forms.CloseReason.UserClosing And Me.Visible Then
            _exitCode = 27
        End If
        ' The form is hidden before it closes, and Cancel keeps its incoming value, so this
        ' handler never stops a close.
        Me.Visible = False
        e.Cancel = Cancel
    End Sub

    '#### VALIDAZIONI DELLE MASCHERE
    Private Sub mskData1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskData1.Validating
        ' Text that is not a date is replaced by AppState.CurrentDateTimeText after a warning. A
        ' valid date below AppState.CurrencyCode or above AppState.CurrencySymbol, both read as
        ' dates, is replaced by that bound. Both comparisons test the typed text, not the replaced
        ' one.
        Dim Cancel As Boolean = e.Cancel
        Dim dateText As String = mskData1.Text
        If Not IsDate(dateText) Then
            MsgBox("Data non Valida: " & dateText, MsgBoxStyle.Critical, CAPTION)
            mskData1.Text = AppState.CurrentDateTimeText
        Else
            If CDate(dateText) < CDate(AppState.CurrencyCode) Then
                mskData1.Text = AppState.CurrencyCode
            End If
            If CDate(dateText) > CDate(AppState.CurrencySymbol) Then
                mskData1.Text = AppState.CurrencySymbol
            End If
            e.Cancel = Cancel
        End If
    End Sub

    ''' <summary>
    ''' Same handling as mskData1, except that the upper bound is checked before the lower one.
    ''' </summary>
    Private Sub mskData2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskData2.Validating
        Dim Cancel As Boolean = e.Cancel
        Dim dateText As String = mskData2.Text
        If Not IsDate(dateText) Then
            MsgBox("Data non Valida: " & dateText, MsgBoxStyle.Critical, CAPTION)
            mskData2.Text = AppState.CurrentDateTimeText
        Else
            If CDate(dateText) > CDate(AppState.CurrencySymbol) Then
                mskData2.Text = AppState.CurrencySymbol
            End If
            If CDate(dateText) < CDate(AppState.CurrencyCode) Then
                mskData2.Text = AppState.CurrencyCode
            End If
            e.Cancel = Cancel
        End If
    End Sub

    ''' <summary>
    ''' Runs at first display, after the constructor has reset _useCustomColors, so any value set in
    ''' between is the one used. If IsDarkColor judges the header colour dark with 175, controls get
    ''' white text over that colour.
    ''' </summary>
    Private Sub LedgerPrintForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If _useCustomColors Then
            AppUtilities.PositionForm(Me, AppState.AmbientColor, AppState.ItemCount, False)
            Me.BackColor = AppState.HeaderColor
            If AppUtilities.IsDarkColor(AppState.HeaderColor, 175) Then
                AppUtilities.AutoForeColorControls(Me, System.Drawing.Color.White, AppState.HeaderColor)
            End If
        Else
            AppUtilities.PositionForm(Me, 0, 0, True)
        End If
    End Sub

    ''' <summary>
    ''' InitializeComponent must run before any control is touched. Each date control gets both its
    ''' text and its Value from the same AppState bounds, so the default range is exactly the range
    ''' the Validating handlers clamp to.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _useCustomColors = False
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        _exitCode = 0 'DI DEFAULT
        'INIZIALIZZAZIONE DELLE VARIABILI PER LA RICHIAMATA DELLA REPORT
        mskData1.Text = AppState.CurrencyCode
        mskData2.Text = AppState.CurrencySymbol
        mskData1.Value = CDate(AppState.CurrencyCode)
        mskData2.Value = CDate(AppState.CurrencySymbol)
        chkProgressivo.Checked = False
        chkSaldoApertura.Checked = True
        txtNumPag.Text = "1"
        _counterpartFlag = False
        ComboTipoDoc()
        ComboMastro() 'RIEMPI LA COMBO BOX
    End Sub

    ''' <summary>
    ''' Each row becomes a fixed-width item: the code padded or cut to 3, two spaces, the
    ''' description padded or cut to 30, two spaces, then Prg as read. Rows whose code starts with
    ''' "*" go only into the end combo, so the two lists can differ in length and position.
    ''' </summary>
    Private Sub ComboMastro() 'INIZIALIZA COMBO MASTRO
        Dim Livello1, DescrizioneMastro, NomeConto As String
        Dim MastroDefault As Integer = 0
        comboMastroStart.Items.Clear()
        comboMastroEnd.Items.Clear()
        BatchRunner.OpenReportOutputTextTable("", True)
        Apollo.ApolloAPI.sx_GoTop()
        Do While Apollo.ApolloAPI.sx_Eof = 0
            Livello1 = Apollo.ApolloAPI.sx_GetString("Livello1").Trim
            DescrizioneMastro = Apollo.ApolloAPI.sx_GetString("DescrCont").Trim
            NomeConto = Apollo.ApolloAPI.sx_GetString("Prg")
            If Mid(Livello1, 1, 1) <> "*" Then
                comboMastroStart.Items.Add(Mid(Livello1 & Space(3), 1, 3) & Space(2) & Mid(DescrizioneMastro & Space(30), 1, 30) & Space(2) & NomeConto)
                ' Prg is compared untrimmed. The last row equal to "10" becomes the default start;
                ' if there is none, index 0 is used.
                If NomeConto = "10" Then MastroDefault = comboMastroStart.Items.Count - 1
            End If
            comboMastroEnd.Items.Add(Mid(Livello1 & Space(3), 1, 3) & Space(2) & Mid(DescrizioneMastro & Space(30), 1, 30) & Space(2) & NomeConto)
            Apollo.ApolloAPI.sx_Skip(1)
        Loop
        Apollo.ApolloAPI.sx_Close()
        ' With no start items, neither combo receives a selection.
        If comboMastroStart.Items.Count > 0 Then
            comboMastroStart.SelectedIndex = MastroDefault
            ' The end combo is matched by text, not index, because starred rows shift its
            ' positions. For example, one starred row before the default puts the same entry one
            ' index later.
            comboMastroEnd.SelectedIndex = comboMastroEnd.Items.IndexOf(comboMastroStart.SelectedItem)
        End If
    End Sub

    ''' <summary>
    ''' Fills the document-type combo in three stages. First comes a fixed list whose codes are
    ''' padded to four characters plus two spaces. Next come rows from the set opened by
    ''' RunOrderedGroupBatch, then rows from OpenReportSummaryTextTable when that call returns True.
    ''' Database codes are added untrimmed, so the five-character cut in the save methods is what
    ''' separates them from the description.
    ''' </summary>
    Private Sub ComboTipoDoc() 'INIZIALIZZA COMBO TIPI-DOCUMENTO
        Dim Livello1, DescrizioneMastro, NomeConto As String
        Dim TipoDoc As String = CStr(0)
        cTipoDoc.Items.Add("Tutti" & Space(2) & "TUTTI I MOVIMENTI")
        cTipoDoc.Items.Add("FTV " & Space(2) & "FATTURE EMESSE")
        cTipoDoc.Items.Add("FTA " & Space(2) & "FATTURE RICEVUTE")
        cTipoDoc.Items.Add("NCV " & Space(2) & "NOTE DI CREDITO EMESSE")
        cTipoDoc.Items.Add("NCA " & Space(2) & "NOTE DI CREDITO RICEVUTE")
        cTipoDoc.Items.Add("CR1 " & Space(2) & "CORR. RIEPIL. EMESSE")
        cTipoDoc.Items.Add("CR2 " & Space(2) & "CORR. RIEPIL. RICEVUTE")
        cTipoDoc.Items.Add("DDT " & Space(2) & "DOCUMENTI DI TRASPORTO EMESSI")
        cTipoDoc.Items.Add("DDA " & Space(2) & "DOCUMENTI DI TRANSPORTO RICEVUTI")
        cTipoDoc.Items.Add("FAE " & Space(2) & "FATTURE AUTOCONS. EST. EMESSE")
        cTipoDoc.Items.Add("FAN " & Space(2) & "FATTURE AUTOCONS. INTRA. EMESSE")
        cTipoDoc.Items.Add("FAC " & Space(2) & "FATTURE AUTOCONSUMO IVA")
        cTipoDoc.Items.Add("FCV " & Space(2) & "FATTURE CORR. IMMEDIATA EMESSE")
        cTipoDoc.Items.Add("FCA " & Space(2) & "FATTURE CORR. IMMEDIATA RICEVUTE")
        cTipoDoc.Items.Add("ORV " & Space(2) & "FATTURE DI ORDINI EMESSE")
        cTipoDoc.Items.Add("ORA " & Space(2) & "FATTURE DI ORDINI RICEVUTE")
        cTipoDoc.Items.Add("LIV " & Space(2) & "FATTURE EFFETTI EMESSE")
        cTipoDoc.Items.Add("LIA " & Space(2) & "FATTURE EFFETTI RICEVUTE")
        cTipoDoc.Items.Add("FIV " & Space(2) & "FATTURE INTRA EMESSE")
        cTipoDoc.Items.Add("FIA " & Space(2) & "FATTURE INTRA RICEVUTE")
        cTipoDoc.Items.Add("FSM " & Space(2) & "FATTURE IN SOSPESO EMESSE")
        cTipoDoc.Items.Add("FNN " & Space(2) & "FATTURE NON NEGOZIABILI EMESSE")
        cTipoDoc.Items.Add("FNA " & Space(2) & "FATTURE NON NEGOZIABILI RICEVUTE")
        cTipoDoc.Items.Add("FPO " & Space(2) & "FATTURE PROFORMA EMESSE")
        cTipoDoc.Items.Add("FPA " & Space(2) & "FATTURE PROFORMA RICEVUTE")
        ' Both branches add code FVC; only the label differs.
        If AppState.IsArchiveEnabled Then
            cTipoDoc.Items.Add("FVC " & Space(2) & "FATTURE VEICOLI CIVA EMESSE")
        Else
            cTipoDoc.Items.Add("FVC " & Space(2) & "FATT. VEICOLI CIVA EMESSE")
        End If
        cTipoDoc.Items.Add("NDV " & Space(2) & "NOTE DI DEBITO EMESSE")
        cTipoDoc.Items.Add("NDA " & Space(2) & "NOTE DI DEBITO RICEVUTE")
        cTipoDoc.Items.Add("NEV " & Space(2) & "NOTE DI ESONERO EMESSE")
        cTipoDoc.Items.Add("NEA " & Space(2) & "NOTE DI ESONERO RICEVUTE")
        cTipoDoc.Items.Add("OU1 " & Space(2) & "ORDINI CLIENTI")
        cTipoDoc.Items.Add("OU2 " & Space(2) & "ORDINI FORNITORI")
        cTipoDoc.Items.Add("RI2 " & Space(2) & "RICEVUTE IVA (MIS.CONT.)")
        cTipoDoc.Items.Add("RI1 " & Space(2) & "RICEVUTE IVA EMESSE")
        cTipoDoc.Items.Add("RIV " & Space(2) & "RICEVUTE IVA PER FORNITORI")
        BatchRunner.RunOrderedGroupBatch("", True)
        Apollo.ApolloAPI.sx_GoTop()
        Do While Apollo.ApolloAPI.sx_Eof = 0
            Livello1 = Apollo.ApolloAPI.sx_GetString("CodiceDoc")
            DescrizioneMastro = Apollo.ApolloAPI.sx_GetString("Desc")
            NomeConto = Apollo.ApolloAPI.sx_GetString("Prg")
            ' Rows whose code begins with "AGV" followed by a space or "*" are left out.
            If Mid(Livello1, 1, 4) <> "AGV " And Mid(Livello1, 1, 4) <> "AGV*" Then
                cTipoDoc.Items.Add(Livello1 & Space(2) & DescrizioneMastro)
            End If
            Apollo.ApolloAPI.sx_Skip(1)
        Loop
        Apollo.ApolloAPI.sx_Close()
        ' This set is read only when OpenReportSummaryTextTable returns True. The Do loop runs only if
        ' the first read is not already at the end.
        If BatchRunner.OpenReportSummaryTextTable("", True) Then
            Apollo.ApolloAPI.sx_GoTop()
            If Not Apollo.ApolloAPI.sx_Eof Then
                Do
                    Livello1 = Apollo.ApolloAPI.sx_GetString("CodiceDoc")
                    DescrizioneMastro = Apollo.ApolloAPI.sx_GetString("Desc").Trim
                    NomeConto = Apollo.ApolloAPI.sx_GetString("Prg")
                    cTipoDoc.Items.Add(Livello1 & Space(2) & DescrizioneMastro)
                    ' The cursor in BatchRunner.PrimaryCursor3 is selected before each skip, so
                    ' the skip and the following Eof test act on it.
                    Apollo.ApolloAPI.sx_Select(BatchRunner.PrimaryCursor3)
                    Apollo.ApolloAPI.sx_Skip(1)
                Loop Until Apollo.ApolloAPI.sx_Eof <> 0
            End If
            Apollo.ApolloAPI.sx_Close()
        End If
        ' Index 0 is the "Tutti" entry, which both save methods turn into an empty document type.
        cTipoDoc.SelectedIndex = 0
    End Sub
End Class
End Namespace
