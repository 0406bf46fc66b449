' A dialog that asks for one document number for a given register (1 to 4) and document type, and
' prefills the number from data read through the ApolloAPI layer. Callers set the public fields
' before showing it. Load runs the register's Data.BatchRunner routine, reads the latest value by
' a method that depends on the type, and always ends with sx_Close. cmdOK_Click sets pubResult to
' 1 when the entered number is positive. A customer search through shared SessionState fields can
' open an import form whose FilterText replaces the number.
Imports Apollo

Namespace QuickMastro
Public Class frm_FT_AskNumSingle

    ''' <summary>
    ''' Stays 2 unless cmdOK_Click accepts a positive number; Escape sets it back to 2, so callers
    ''' should treat any value other than 1 as cancelled.
    ''' </summary>
    Public pubResult As Integer = 2
    ''' <summary>
    ''' Picks the BatchRunner routine and the customer prefix; it is shown padded to three digits,
    ''' e.g. 2 becomes "002". A value outside 1 to 4 matches no Case, so no register routine runs.
    ''' </summary>
    Public pubNUMREGISTRO As Integer = 1
    ''' <summary>
    ''' Only "VE" is compared as a literal; every other type is compared with a string-table entry,
    ''' and one that matches none leaves the captions and prefill empty.
    ''' </summary>
    Public pubTipoDOC As String = "VE"
    Public pubIsFromMenu As Boolean = False
    ''' <summary>
    ''' Overwritten only in cmdOK_Click, for "VE" documents whose number is found by sx_Seek.
    ''' </summary>
    Public pubIsSemplificata As String = "NO"
    '----------------
    Public Sub New()

        InitializeComponent()

        pubIsSemplificata = "NO"
    End Sub
    '----------------
    Private Sub frm_FT_AskNumSingle_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown

        ' Keys.Enter has the value 13, so both tests agree. Enter confirms only from the number
        ' box or the OK button, and starts the customer search only from the customer box; on
        ' other controls it does nothing.
        If e.KeyCode = 13 Or e.KeyCode = Keys.Enter Then
            If Me.ActiveControl.Name = "txtNumOp" Or Me.ActiveControl.Name = "cmdOK" Then
                cmdOK_Click(Nothing, Nothing)
            End If
            If Me.ActiveControl.Name = "txtCliente" Then
                cmdRicercaNome_Click(Nothing, Nothing)
            End If
        End If

        ' Escape closes without accepting, whatever control has focus.
        If e.KeyCode = Keys.Escape Then
            pubResult = 2
            Me.Close()
        End If
    End Sub
    '----------------
    Private Sub frm_FT_AskNumSingle_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' Sets an initial position: one fifth down the main screen, and a quarter of the free
        ' width across, e.g. (1920 - 400) / 4 = 380. Shown then calls PositionForm.
        Me.Top = (SessionState.AppState.ScreenInfo.pubMainScreen.Bounds.Height / 5)
        Me.Left = (SessionState.AppState.ScreenInfo.pubMainScreen.Bounds.Width - Me.Width) / 4

        lblNumReg.Text = pubNUMREGISTRO.ToString("000")

        ' Each document-type block calls the routine for the chosen register before the
        ' table-level sx_ calls further down, and sets the caption above the number box.
        If pubTipoDOC = "VE" Then
            Select Case pubNUMREGISTRO
                Case 1 : Data.BatchRunner.OpenReportExtraColumnAETable("", True)
                Case 2 : Data.BatchRunner.OpenReportExtraColumnAJTable("", True)
                Case 3 : Data.BatchRunner.OpenReportExtraColumnASTable("", True)
                Case 4 : Data.BatchRunner.OpenReportExtraColumnATTable("", True)
            End Select
            LabelNumDoc.Text = "Preventivo n."
        End If

        If pubTipoDOC = Resources2.StringTable.GetString2(54286) Then
            Select Case pubNUMREGISTRO
                Case 1 : Data.BatchRunner.OpenReportExtraColumnADTable("", True)
                Case 2 : Data.BatchRunner.AcquireOrderLock("")
                Case 3 : Data.BatchRunner.OpenReportExtraColumnAPTable("", True)
                Case 4 : Data.BatchRunner.RunScanSequence("", True)
            End Select
            LabelNumDoc.Text = "Ordine Centrale n."
        End If

        If pubTipoDOC = Resources2.StringTable.GetString2(50548) Then
            Select Case pubNUMREGISTRO
                Case 1 : Data.BatchRunner.RunOrderFive("", True)
                Case 2 : Data.BatchRunner.OpenReportExtraColumnBBTable("", True)
                Case 3 : Data.BatchRunner.OpenReportExtraColumnBFTable("", True)
                Case 4 : Data.BatchRunner.OpenReportExtraColumnBGTable("", True)
            End Select
            LabelNumDoc.Text = "Ordine n."
        End If

        If pubTipoDOC = Resources2.StringTable.GetString2(50566) Then
            Select Case pubNUMREGISTRO
                Case 1 : Data.BatchRunner.RunTertiaryScanWithRetry("", True)
                Case 2 : Data.BatchRunner.RunQuaternaryScanWithRetry("", True)
                Case 3 : Data.BatchRunner.RunQuinaryScanWithRetry("", True)
                Case 4 : Data.BatchRunner.RunSenaryScanWithRetry("", True)
            End Select
            LabelNumDoc.Text = "Trasferimento di merce n."
        End If

        ' Stays empty when the type matches none of the branches below, so both the label and the
        ' text box end up blank.
        Dim sTot As String = ""

        ' For these two types the value comes from the last record in the current table, trimmed,
        ' with no query.
        If pubTipoDOC = "VE" Or pubTipoDOC = Resources2.StringTable.GetString2(54286) Then

            ApolloAPI.sx_GoBottom()
            sTot = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616)))

        Else
            ' These two types share the year-based query, which may fall back to a second year.
            If pubTipoDOC = Resources2.StringTable.GetString2(50566) Or pubTipoDOC = Resources2.StringTable.GetString2(50548) Then

                sTot = MuteStr_ReadMaxDocFromAcquOrdine() ' cerca ultimo documento su acquisti o su ordine

            End If
            If pubTipoDOC = Resources2.StringTable.GetString2(55262) Then

                sTot = MuteStr_ReadMaxDocFromAssegno() ' cerca ultimo documento su Assegni

            End If
            If pubTipoDOC = Resources2.StringTable.GetString2(55270) Then

                sTot = MuteStr_ReadMaxDocFromApertura()

            End If
        End If

        ' Runs on every path, after whichever branch ran, so nothing stays open once the dialog is
        ' shown.
        ApolloAPI.sx_Close()

        lblTotOp.Text = sTot
        ' The text box is prefilled with the value found, so the user can simply confirm it or
        ' type another number.
        txtNumOp.Text = lblTotOp.Text

    End Sub
    '----------------
    Private Function MuteStr_ReadMaxDocFromAcquOrdine() As String

        Dim sQuery As String
        Dim LASTDATE_AR As String
        Dim MySPLIT As String
        Dim READING_ANNO As String

        LASTDATE_AR = Resources2.StringTable.GetString2(54502) & SessionState.AppState.ArchiveKey

        MySPLIT = Resources2.StringTable.GetString2(1978) & Mid(LASTDATE_AR, 1, 2) & "." & Mid(LASTDATE_AR, 4, 2) & "." & Mid(LASTDATE_AR, 7, 4) & Resources2.StringTable.GetString2(1978)

        ' Characters 7 to 10 of the period text: the four-character year part of a dd?mm?yyyy
        ' layout. It is appended to the query prefix.
        READING_ANNO = Mid(SessionState.AppState.AlternatePeriodText, 7, 4)
        sQuery = Resources2.StringTable.GetString2(55278) & READING_ANNO & Resources2.StringTable.GetString2(1978)
        Dim RETCOD As Integer

        RETCOD = ApolloAPI.sx_Query(sQuery)

        Dim RECCOUNT As Integer
        RECCOUNT = ApolloAPI.sx_QueryRecCount()
        ApolloAPI.sx_GoBottom()

        Dim sTot As String = "0"

        ' Reads the field from the last row when the query returns any rows. Otherwise it tries
        ' again with the current date's year, but only when that year differs from the period's
        ' year.
        If RECCOUNT > 0 Then
            sTot = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616))
        Else
            If Mid(SessionState.AppState.CurrentDate, 7, 4) <> Mid(SessionState.AppState.AlternatePeriodText, 7, 4) Then   ' quindi lo cera nella fiscalita' precedente

                ' The empty query is issued before the second query is built and run.
                ApolloAPI.sx_Query("")

                sQuery = Resources2.StringTable.GetString2(55278) & Mid(SessionState.AppState.CurrentDate, 7, 4) & Resources2.StringTable.GetString2(1978)
                RETCOD = ApolloAPI.sx_Query(sQuery)

                RECCOUNT = ApolloAPI.sx_QueryRecCount()

                ApolloAPI.sx_GoBottom()
                sTot = "0"
                ' The second attempt accepts a positive count from either the table or the query.
                ' If neither is positive, the result stays "0".
                If ApolloAPI.sx_RecCount() > 0 Or RECCOUNT > 0 Then
                    sTot = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616))
                End If
            End If
        End If

        ' Val normalizes the text: padded " 00045" gives "45", non-numeric text gives "0", and a
        ' fraction such as 12.7 is rounded by the "0" format to "13".
        MuteStr_ReadMaxDocFromAcquOrdine = Val(sTot).ToString("0")

    End Function
    '--------------------------
    Private Function MuteStr_ReadMaxDocFromAssegno() As String

        ' The register routine runs first. The same string is then used as both the filter and the
        ' query, with the register padded to three digits, e.g. 3 gives "003".
        Data.BatchRunner.OpenReportExtraColumnALTable("", True)

        Dim sQuery As String
        Dim LASTDATE_AR As String
        Dim MySPLIT As String

        LASTDATE_AR = Resources2.StringTable.GetString2(54502) & SessionState.AppState.ArchiveKey

        ' Characters 1-2, 4-5 and 7-10 joined with dots and wrapped in the same string-table entry
        ' on both sides; "ab/cd/efgh" would become "ab.cd.efgh".
        MySPLIT = Resources2.StringTable.GetString2(1978) & Mid(LASTDATE_AR, 1, 2) & "." & Mid(LASTDATE_AR, 4, 2) & "." & Mid(LASTDATE_AR, 7, 4) & Resources2.StringTable.GetString2(1978)

        sQuery = Resources2.StringTable.GetString2(54522) & MySPLIT & Resources2.StringTable.GetString2(55328) & Format(pubNUMREGISTRO, "000") & Resources2.StringTable.GetString2(55372)

        ApolloAPI.sx_SetFilter(sQuery)

        Dim RETCOD As Decimal
        RETCOD = ApolloAPI.sx_Query(sQuery)

        Dim RECCOUNT As Decimal
        RECCOUNT = ApolloAPI.sx_QueryRecCount()

        Dim sTot As String = ""

        ' Returns "0" if either count is zero. Otherwise it returns the last record's field as
        ' read, not trimmed or Val-normalized the way the year-based method's result is.
        If ApolloAPI.sx_RecCount() = 0 Or RECCOUNT = 0 Then
            sTot = "0"
        Else
            ApolloAPI.sx_GoBottom()
            sTot = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616))
        End If

        MuteStr_ReadMaxDocFromAssegno = sTot

    End Function
    '--------------------------
    Private Function MuteStr_ReadMaxDocFromApertura() As String

        ' Same steps as MuteStr_ReadMaxDocFromAssegno; only the routine run before the query
        ' differs.
        Data.BatchRunner.OpenTabSerieLockFileTable("", True)

        Dim sQuery As String
        Dim LASTDATE_AR As String
        Dim MySPLIT As String

        LASTDATE_AR = Resources2.StringTable.GetString2(54502) & SessionState.AppState.ArchiveKey

        MySPLIT = Resources2.StringTable.GetString2(1978) & Mid(LASTDATE_AR, 1, 2) & "." & Mid(LASTDATE_AR, 4, 2) & "." & Mid(LASTDATE_AR, 7, 4) & Resources2.StringTable.GetString2(1978)

        sQuery = Resources2.StringTable.GetString2(54522) & MySPLIT & Resources2.StringTable.GetString2(55328) & Format(pubNUMREGISTRO, "000") & Resources2.StringTable.GetString2(55372)

        ApolloAPI.sx_SetFilter(sQuery)

        Dim RETCOD As Decimal
        RETCOD = ApolloAPI.sx_Query(sQuery)

        Dim RECCOUNT As Decimal
        RECCOUNT = ApolloAPI.sx_QueryRecCount()

        Dim sTot As String = ""

        If ApolloAPI.sx_RecCount() = 0 Or RECCOUNT = 0 Then
            sTot = "0"
        Else
            ApolloAPI.sx_GoBottom()
            sTot = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616))
        End If

        MuteStr_ReadMaxDocFromApertura = sTot

    End Function
    '----------------
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        ' A zero, negative or non-numeric entry does nothing and leaves the dialog open.
        If Val(txtNumOp.Text) > 0 Then
            If pubTipoDOC = "VE" Then
                Select Case pubNUMREGISTRO
                    Case 1 : Data.BatchRunner.OpenReportExtraColumnAETable("", True)
                    Case 2 : Data.BatchRunner.OpenReportExtraColumnAJTable("", True)
                    Case 3 : Data.BatchRunner.OpenReportExtraColumnASTable("", True)
                    Case 4 : Data.BatchRunner.OpenReportExtraColumnATTable("", True)
                End Select
                ' The register routine is run again here because Load already closed it with
                ' sx_Close. If the seek fails, pubIsSemplificata keeps its previous value.
                If ApolloAPI.sx_Seek(txtNumOp.Text.Trim) <> 0 Then
                    pubIsSemplificata = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(55384)).Trim
                End If
                ApolloAPI.sx_Close()
            End If
            ' Set only after the table work above, so callers see 1 only for a positive number.
            pubResult = 1
            Me.Close()
        End If
    End Sub
    '----------------
    Private Sub frm_FT_AskNumSingle_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown

        ' When opened from the menu, the form is placed from app state and painted with the header
        ' color. If that color is dark at threshold 175, the controls are switched to a white
        ' foreground. Otherwise it uses PositionForm's default placement.
        If pubIsFromMenu = True Then
            ControlTheming.AppUtilities.PositionForm(Me, SessionState.AppState.pubMDIForeColor, SessionState.AppState.ItemCount, False)
            Me.BackColor = SessionState.AppState.HeaderColor
            If ControlTheming.AppUtilities.IsDarkColor(SessionState.AppState.HeaderColor, 175) Then
                ControlTheming.AppUtilities.AutoForeColorControls(Me, Color.White, SessionState.AppState.HeaderColor)
            End If
        Else
            ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
        End If

    End Sub
    '----------------
    Private Sub RicercaNomeCliente()
        Dim sPrefisso As String
        Dim sDescrizione As String
        Dim sName As String
        sName = txtCliente.Text
        ' Apostrophes are removed before the name goes into the shared CurrentCode field that the
        ' lookup form reads.
        sName = Replace(sName, "'", "")

        Dim frm As New AccountLookup.AccountLookupForm
        ' The lookup form talks to this code only through SessionState.AppState, so every filter
        ' field is reset first to clear values left by earlier searches.
        SessionState.AppState.CurrentCode = sName
        SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
        SessionState.AppState.FilterActive = False
        SessionState.AppState.FilterPrefix = ""
        SessionState.AppState.FilterField1 = ""
        SessionState.AppState.FilterField2 = ""
        SessionState.AppState.FilterField3 = ""
        SessionState.AppState.FilterField4 = ""
        SessionState.AppState.FilterField5 = ""
        SessionState.AppState.FilterField6 = ""
        SessionState.AppState.FilterField7 = ""
        frm.ActionCode = Resources2.StringTable.GetString2(58)

        sPrefisso = ""
        ' The prefix depends on the register. When it is not blank, its first three characters
        ' become FilterPrefix, and all seven filter fields get the same string-table value.
        Select Case pubNUMREGISTRO
            Case 1 : sPrefisso = SessionState.AppState.TaxCode
            Case 2 : sPrefisso = SessionState.AppState.VatNumber
            Case 3 : sPrefisso = SessionState.AppState.Register3Code
            Case 4 : sPrefisso = SessionState.AppState.Register4Code
        End Select

        If Trim(sPrefisso) <> "" Then
            SessionState.AppState.FilterActive = False
            SessionState.AppState.FilterPrefix = Mid(sPrefisso, 1, 3)
            SessionState.AppState.FilterField1 = Resources2.StringTable.GetString2(408)
            SessionState.AppState.FilterField2 = Resources2.StringTable.GetString2(408)
            SessionState.AppState.FilterField3 = Resources2.StringTable.GetString2(408)
            SessionState.AppState.FilterField4 = Resources2.StringTable.GetString2(408)
            SessionState.AppState.FilterField5 = Resources2.StringTable.GetString2(408)
            SessionState.AppState.FilterField6 = Resources2.StringTable.GetString2(408)
            SessionState.AppState.FilterField7 = Resources2.StringTable.GetString2(408)
        End If

        ' The dialog opens only when LookupItemCode("000") returns empty and CurrentDescription
        ' still holds the value set above, that is, when the lookup changed neither.
        If frm.LookupItemCode("000") = "" Then
            If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then
                frm.ShowDialog()
            End If
        End If
        frm.Close()
        frm.Dispose()

        sDescrizione = Mid(SessionState.AppState.CurrentDescription, 1, 30)
        ' The chosen code is read back from shared state, which is also what cmdRicercaNome_Click
        ' checks afterwards.
        txtCliente.Text = SessionState.AppState.CurrentCode.Trim
    End Sub
    '----------------
    Private Sub cmdRicercaNome_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRicercaNome.Click

        ' Hides this dialog while the lookup and import forms are open; it is shown again on every
        ' path.
        Me.Hide()
        Me.Refresh()

        Call RicercaNomeCliente()

        ' The import form opens only for a code exactly 7 characters long. Otherwise the number
        ' box keeps its earlier text.
        If SessionState.AppState.CurrentCode.Length = 7 Then
            Dim rESULT As String = ""
            Dim frm As New ConversionImport.ImportForm
            With frm
                .InitializeControls()
                .chkConvertite.Checked = False
                .chkAnnoPrec.Checked = False
                .chkAnnoPrec2.Checked = False
                .chkAnnoPrec3.Checked = False
                .chkAnnoPrec4.Checked = False
                .chkAnnoPrec5.Checked = False
                .chkAnnoPrec.Visible = False
                .chkAnnoPrec2.Visible = False
                .chkAnnoPrec3.Visible = False
                .chkAnnoPrec4.Visible = False
                .chkAnnoPrec5.Visible = False
                .SequenceNumber = pubNUMREGISTRO
                .OperationType = pubTipoDOC
                .SelectedCode = Me.Name
                .txtCliente.Text = SessionState.AppState.CurrentCode
                .FrameImport.Visible = False
                .FrameXLS.Visible = False
                .IsLoading = True
                .LoadCustomerGrid(SessionState.AppState.CurrentCode)
                .ShowDialog()
                ' FilterText is read after ShowDialog returns and before Close, replacing whatever
                ' number was typed.
                txtNumOp.Text = .FilterText
                .Close()
                .Dispose()
            End With
        End If
        Me.Show()
        Me.Refresh()
        ' Focus moves to the number box only when it holds a positive number, ready for Enter to
        ' confirm it.
        If Val(txtNumOp.Text) > 0 Then
            txtNumOp.Focus()
        End If

    End Sub
    '----------------
End Class
End Namespace
