' Lets the operator key a set of rows, each with an account code, a description and an amount in
' either the Dare or the Avere column, and writes them as records through the sx_ data-file calls.
' FlexConti_CellBeginEdit and FlexConti_CellEndEdit decide which cells may be edited and normalise
' each entry. They call LookupAccount for codes and UpdateTotals for the sums shown in the labels.
' RegisterEntries is reached from the button or F10. It checks the date, the balance and the code
' lengths, splits large amounts into several rows, and packs the rows nine to a record. Values
' pass to and from the rest of the program through AppState.
Option Strict Off
Option Explicit On

Imports Apollo
Imports QuickMastro
Imports QuickMastro.MsgBoxOverrides
Imports SessionState
Imports Formatting
Imports Data
Imports Accounting
Imports DataFileTools
Imports ApolloFormatting

Namespace Ledger.Forms
Partial Friend Class RegistrationForm
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Reset to 0 in Form_Load and set to 27 by Form_FormClosing when the close reason is
	''' UserClosing.
	''' </summary>
	Public _exitKeyCode As Short
	Public _lastDocumentNumber As String
	Public _entryFilter As String
	Public _operatorCode As String
	Public _isRegistered As Boolean
	Public _entryDescription As String
	Public _debitAccount As String
	Public _creditAccount As String
	Public _currencyCode As String
	Public _referenceNumber As String
	Public _documentNote As String
	Public _periodCode As String
	Public _costCenter As String

	Public Sub New()
		MyBase.New()
		InitializeComponent()
		AmountTools.AppHelpers.StyleStatusBar(StatusBar1)
	End Sub
	
	''' <summary>
	''' Runs an account lookup for the code typed in column 0 of the given row. It writes the
	''' resulting code and description back into columns 0 and 1 and moves the cursor to column 2.
	''' The lookup form and this method exchange data only through AppState.
	''' </summary>
	Private Sub LookupAccount(ByRef row As Short)
		Dim uaa As String
		uaa = FlexConti.TextMatrix(row, 0)
		If Trim(uaa) = "" Then
			uaa = FlexConti.TextMatrix(row, 0)
		End If
		' Slashes in the typed code are turned into dashes before the code is handed to the
		' lookup.
		uaa = Replace(uaa, "/", "-")
		Dim lookupForm As New AccountLookup.AccountLookupForm
		AppState.CurrentCode = uaa
		' "S" is seeded here and checked again below. The dialog opens only while the description
		' still holds it after LookupItemCode("") returns an empty string.
		AppState.CurrentDescription = "S"
		AppState.LookupConfirmed = False
		AppState.LookupMode = "nuovo"
		AppState.LookupFilter = "nuovo"
		AppState.LookupSource = "nuovo"
		AppState.LookupField1 = "nuovo"
		AppState.LookupField2 = "nuovo"
		AppState.LookupField3 = "nuovo"
		AppState.LookupField4 = "nuovo"
		AppState.LookupField5 = "nuovo"
		With lookupForm
			.ActionCode = ""
			If .LookupItemCode("") = "" Then
				If AppState.CurrentDescription = "S" Then
					.ShowDialog(Me)
				End If
			End If
			' The form is closed and disposed whether or not the dialog was shown, so each call
			' uses a fresh instance.
			.Close()
			.Dispose()
		End With
		' The row takes whatever AppState holds once the lookup returns, including the seeded
		' values if nothing replaced them.
		FlexConti.TextMatrix(row, 0) = AppState.CurrentCode
		FlexConti.TextMatrix(row, 1) = AppState.CurrentDescription
		FlexConti.NextCurrentCol = 2
		FlexConti.NextCurrentRow = row
		FlexConti.Col = 2
	End Sub
	
    ''' <summary>
    ''' Sizes the form to the main screen, 60 pixels shorter than the screen and at most 1600 wide,
    ''' then clears the grid while keeping one fixed header row.
    ''' </summary>
    Private Sub ResizeForm()
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
        If Me.Width > 1600 Then
            Me.Width = 1600
        End If
        Dim formBounds As System.Drawing.Rectangle
        formBounds = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
        With FlexConti
            .Clear()
            .FixedRows = 1
        End With
    End Sub
	
	Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
		Me.Close()
	End Sub
	
	''' <summary>
	''' Blank or whitespace-only input returns 0; anything else goes to CDbl, which throws on text
	''' it cannot convert. Because the argument is ByRef, the caller's variable is left holding the
	''' trimmed string.
	''' </summary>
	Private Function ParseDouble(ByRef value As Object) As Double
		value = Trim(CStr(value))
		If value <> "" Then
			ParseDouble = CDbl(value)
		Else
			ParseDouble = 0
		End If
	End Function
	
	''' <summary>
	''' The form closes only when RegisterEntries returns True. On any validation failure it stays
	''' open with the grid as RegisterEntries left it.
	''' </summary>
	Private Sub cmdRegistra_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRegistra.Click
		Dim errorCode As Short
        If RegisterEntries(errorCode) Then Me.Close()
    End Sub
	
	''' <summary>
	''' Sums the Dare and Avere columns over every row whose code is not blank, and counts those
	''' rows. Rows without a code are ignored even if they hold amounts. The difference, rounded to
	''' two decimals, goes into lblProgDiff, which RegisterEntries reads back to test the balance.
	''' </summary>
	Private Sub UpdateTotals()
		Dim saldo As Decimal
		Dim i As Integer
		Dim PROGDare, PROGAvere As Decimal
		Dim CONTMOVIM As Short
		Dim cellValue As String
		CONTMOVIM = 0
		PROGDare = 0
		PROGAvere = 0
		With FlexConti
			For i = 0 To .RowCount - 1
				If Trim(.TextMatrix(i, 0)) <> "" Then
					cellValue = .TextMatrix(i, 2)
					' Cell text is normalised before Val, because Val reads only a period as the
					' decimal separator and stops at the first character it cannot parse.
					PROGDare = PROGDare + Val(AmountFormatter.NormalizeDecimalText(cellValue))
					cellValue = .TextMatrix(i, 3)
					PROGAvere = PROGAvere + Val(AmountFormatter.NormalizeDecimalText(cellValue))
					CONTMOVIM = CONTMOVIM + 1
				End If
			Next 
		End With
		lblProgDare.Text = AmountFormatter.FormatDecimal(PROGDare, 2)
		lblProgAvere.Text = AmountFormatter.FormatDecimal(PROGAvere, 2)
		' For example, Dare 100.00 + 50.00 against Avere 150.00 gives a saldo of 0, which is the
		' only value RegisterEntries accepts.
		saldo = System.Math.Round(PROGDare - PROGAvere, 2)
		lblProgDiff.Text = AmountFormatter.FormatDecimal(saldo, 2)
		' The count is shown with no decimals, and the Esc handler reads it back with Val to
		' decide whether to prompt.
		lblNumOp.Text = AmountFormatter.FormatDecimal(CONTMOVIM, 0)
	End Sub
	
	Private Sub Form_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		' F6 deletes the current row and appends an empty row at the end, so the grid keeps its
		' row count while the user cannot add or delete rows directly.
		If KeyCode = 117 Then ' F6
			Dim wrow As Object
			wrow = FlexConti.Row
			FlexConti.RemoveItem(wrow)
			FlexConti.AddItem("", -1)
			UpdateTotals()
			KeyCode = 0
		End If
		' F10 runs the same path as the Registra button, including closing the form on success.
		If KeyCode = 121 Then ' F10
			cmdRegistra_Click(Me.cmdRegistra, New System.EventArgs())
			KeyCode = 0
		End If
		' F4 opens an AccountEntryForm modally, with no owner and no data exchanged here.
		If KeyCode = 115 Then ' F4
			KeyCode = 0
			Dim entryForm As New Invoicing2.AccountEntryForm
			entryForm.ShowDialog()
		End If
		' Esc closes at once when no coded rows exist. Otherwise the form closes only if the user
		' picks OK on the prompt, and RegisterEntries is not called on this path.
		If KeyCode = 27 Then
			If Val(lblNumOp.Text) = 0 Then
				Me.Close()
			Else
				If MsgBox("Salva le operazioni precedentemente classificate ?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, "QuickMastro") = MsgBoxResult.Ok Then
					Me.Close()
				End If
			End If
			KeyCode = 0
		End If
	End Sub
	
	''' <summary>
	''' The form is sized before InitGrid runs, because ResizeForm clears the grid that InitGrid
	''' then configures.
	''' </summary>
	Private Sub Form_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		_operatorCode = ""
		_exitKeyCode = 0
		ResizeForm()
		InitGrid()
	End Sub
	
	''' <summary>
	''' Configures FlexConti as a four-column editable grid with 1000 preset rows: code,
	''' description, Dare and Avere. Afterwards it sets the date field and refreshes the totals.
	''' RegisterEntries calls it again to rebuild the grid after an empty result.
	''' </summary>
	Private Sub InitGrid()
		Dim cellDimention As Integer
		cellDimention = 9
		With FlexConti
			.IsOnHeaderClick_AvvisoRiordina = True
			.AllowUserToOrderColumns = True
			.ColumnHeadersHeight = 34
			.DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", cellDimention, System.Drawing.FontStyle.Regular)
			.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", cellDimention)
			.RowHeadersDefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", cellDimention)
			.GridColor = System.Drawing.Color.LightGray
			.SetGridStyle = 3
			.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.None
			.ScrollBars = System.Windows.Forms.ScrollBars.Both
			.ReadOnly = False
			.MultiSelect = False
			.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
			.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
			.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.True
			.ExtendLastCol = False
			.RowHeadersVisible = False
			.ColumnHeadersVisible = True
			.ColumnCount = 20
			.RowCount = 1
			.ClearMergeCells(-1)
			.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
			.ScrollBars = System.Windows.Forms.ScrollBars.Both
			' Users cannot add or delete rows, so the 1000 rows set below are the whole working
			' area. F6 and RegisterEntries change the row count through RemoveItem and AddItem.
			.AllowUserToAddRows = False
			.AllowUserToDeleteRows = False
			.AutoSize = False
			.RowCount = 1000
			.Cols = 4
			.FixedRows = 1
			.FixedCols = 0
			.ColWidth(0) = 80
			.ColWidth(1) = 400
			.ColWidth(2) = 100
			.ColWidth(3) = 100
			.ColumnHeadersDefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
			' Both amount columns are typed Decimal. FlexConti_CellEndEdit rewrites them as text
			' with two decimals.
			.ColDataType(2) = GetType(Decimal)
			.ColDataType(3) = GetType(Decimal)
			.HeaderTextValue(0, "Codice")
			.HeaderTextValue(1, "Descrizione")
			.HeaderTextValue(2, "Dare")
			.HeaderTextValue(3, "Avere")
			.ColAlignment(0) = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
			.ColAlignment(1) = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
			.ColAlignment(2) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
			.ColAlignment(3) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
			.OnEnterGoNextCol = True
		End With
		FlexConti.Visible = True
		' The date field starts from AppState.CurrencyCode, the same value mskDataDoc_Validating
		' uses as the lower date bound.
		mskDataDoc.Text = AppState.CurrencyCode
        UpdateTotals()
	End Sub
	
	''' <summary>
	''' Records 27 in _exitKeyCode when the close reason is UserClosing. Cancel is copied back
	''' unchanged, so this handler never blocks closing.
	''' </summary>
	Private Sub Form_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
		If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
			_exitKeyCode = 27
		End If
		eventArgs.Cancel = Cancel
	End Sub
	
    ''' <summary>
    ''' Validates the grid and writes it as records. It returns True only after every record is
    ''' written and the follow-up steps have run. Any early exit, whether from a bad date, an
    ''' unbalanced total, a short code or an empty grid, returns False. errorCode ends at 1 both on
    ''' success and on the empty-grid failure.
    ''' </summary>
    Private Function RegisterEntries(ByRef errorCode As Integer) As Boolean
        RegisterEntries = False
        errorCode = 0
        Dim wRecordCounter As Integer
        Dim wKey1 As String
        Dim wKey As String
        Dim appStato As String
        Dim AppDescri As String
        Dim SegnoImporto As String
        Dim AppImporto As String
        Dim Codice As String
        Dim riga As Integer
        Dim ciclo As Integer
        Dim LDatadoc As String
        Dim DataReg As String
        Dim NumeroRecord As String
        Dim ri As Integer
        Dim ciclo2 As Integer
        Dim indiceNumeroRecordInseriti As Integer
        Dim controgirobrv As String
        Dim CausSeq As String
        Dim Importo As Decimal
        Dim CausaleC As String
        Dim CodicePdC As String
        Dim konta As Integer
        Dim appo As String
        Dim AppStr As String

        Dim formatter As QuickMastro.DateFormatter = New QuickMastro.DateFormatter
        ' The date is reformatted to DD/MM/YYYY first. The DataReg slicing further down depends on
        ' that exact layout.
        mskDataDoc.Text = formatter.Format(mskDataDoc.Text, "DD/MM/YYYY")
        If Not IsDate(mskDataDoc.Text) Then
            MsgBox("Data incongruente", MsgBoxStyle.Information, "QuickMastro")
            mskDataDoc.Focus()
        Else

            AppStr = mskDataDoc.Text
            appo = mskDataDoc.Text

            ' The totals are recomputed so lblProgDiff reflects the grid as it is now, not as of
            ' the last edit.
            Call UpdateTotals()
            'è squadrato saldo?
            Dim cosaErrata As String = lblProgDiff.Text
            If Val(AmountFormatter.NormalizeDecimalText(cosaErrata)) <> 0 Then
                MsgBox("Il globale di Dare è diverso dal globale di Avere", MsgBoxStyle.Information, "QuickMastro")
                FlexConti.Focus()
            ElseIf FlexConti.RowCount < 1 Then
                InitGrid()
            Else

                With FlexConti
                    ' Any non-blank code shorter than 7 characters after trimming stops the whole
                    ' registration. The message shows that code and its description.
                    For konta = 0 To .RowCount - 1
                        If Trim(.TextMatrix(konta, 0)) <> "" And Len(Trim(.TextMatrix(konta, 0))) < 7 Then
                            MsgBox("Codice di conto " & Trim(.TextMatrix(konta, 0)) & "-" & Trim(.TextMatrix(konta, 1)), MsgBoxStyle.Exclamation, "QuickMastro")
                            Exit Function
                        End If
                    Next

                    ' Removes blank-code rows in place. After RemoveItem the next row shifts into
                    ' the same index, so konta advances only past kept rows. If every row is
                    ' blank, the grid ends with zero rows.
                    konta = 0
                    Do
                        If Trim(.TextMatrix(konta, 0)) = "" Then
                            .RemoveItem(konta)
                        Else
                            konta = konta + 1
                        End If
                    Loop Until konta > .RowCount - 1
                End With

                With FlexConti
                    ' The For bound is evaluated once, so rows appended by the split below are not
                    ' visited in this pass. Each appended piece is at most AppState.Increment
                    ' anyway.
                    For konta = 0 To .RowCount - 1
                        cosaErrata = .TextMatrix(konta, 2)
                        ' Only amounts whose absolute value exceeds AppState.Increment are split.
                        ' The original row is blanked and its pieces are appended at the end of
                        ' the grid.
                        If System.Math.Abs(Val(AmountFormatter.NormalizeDecimalText(cosaErrata))) > CDbl(AppState.Increment) Then
                            CodicePdC = .TextMatrix(konta, 0)
                            CausaleC = .TextMatrix(konta, 1)
                            cosaErrata = .TextMatrix(konta, 2)
                            Importo = CDec(Val(AmountFormatter.NormalizeDecimalText(cosaErrata)))
                            .TextMatrix(konta, 0) = ""
                            .TextMatrix(konta, 1) = ""
                            .TextMatrix(konta, 2) = ""
                            .TextMatrix(konta, 3) = ""

                            ' Splits the amount into pieces of Increment plus a remainder. For
                            ' example, with Increment 1000, a debit of 2500 becomes 1000, 1000 and
                            ' 500, which still sum to 2500. The grid splits the text on tabs and
                            ' fills the columns in order, so the amount lands in Dare.
                            If Importo > 0 Then
                                Do
                                    Importo = Importo - AppState.Increment
                                    .AddItem(CodicePdC & vbTab & CausaleC & vbTab & AppState.Increment & vbTab, -1)
                                    If Importo <= AppState.Increment Then
                                        .AddItem(CodicePdC & vbTab & CausaleC & vbTab & Importo & vbTab, -1)
                                        Exit Do
                                    End If
                                Loop
                            Else
                                ' A negative Dare amount is written as positive pieces in Avere.
                                ' For example, -1500 with Increment 1000 becomes Avere 1000 and
                                ' Avere 500.
                                Importo = Math.Abs(Importo)
                                Do
                                    Importo = Importo - AppState.Increment
                                    .AddItem(CodicePdC & vbTab & CausaleC & vbTab & vbTab & AppState.Increment, -1)
                                    If Importo <= AppState.Increment Then
                                        .AddItem(CodicePdC & vbTab & CausaleC & vbTab & vbTab & Importo, -1)
                                        Exit Do
                                    End If
                                Loop
                            End If
                        End If
                        ' After a Dare split the row is already blank, so this test sees 0 and
                        ' does nothing. It acts only on rows whose amount is in Avere.
                        cosaErrata = .TextMatrix(konta, 3)
                        If System.Math.Abs(Val(AmountFormatter.NormalizeDecimalText(cosaErrata))) > CDbl(AppState.Increment) Then
                            CodicePdC = .TextMatrix(konta, 0)
                            cosaErrata = .TextMatrix(konta, 3)
                            Importo = CDec(Val(AmountFormatter.NormalizeDecimalText(cosaErrata)))
                            CausaleC = .TextMatrix(konta, 1)
                            .TextMatrix(konta, 0) = ""
                            .TextMatrix(konta, 1) = ""
                            .TextMatrix(konta, 2) = ""
                            .TextMatrix(konta, 3) = ""
                            ' Positive Avere amounts stay in Avere as pieces of Increment plus a
                            ' remainder.
                            If Importo > 0 Then
                                Do
                                    Importo = Importo - AppState.Increment
                                    .AddItem(CodicePdC & vbTab & CausaleC & vbTab & vbTab & AppState.Increment, -1)
                                    If Importo <= AppState.Increment Then
                                        .AddItem(CodicePdC & vbTab & CausaleC & vbTab & vbTab & Importo, -1)
                                        Exit Do
                                    End If
                                Loop
                            Else
                                ' A negative Avere amount moves to the Dare column as positive
                                ' pieces, mirroring the Dare branch above.
                                Importo = Math.Abs(Importo)
                                Do
                                    Importo = Importo - AppState.Increment
                                    .AddItem(CodicePdC & vbTab & CausaleC & vbTab & AppState.Increment & vbTab, -1)
                                    If Importo <= AppState.Increment Then
                                        .AddItem(CodicePdC & vbTab & CausaleC & vbTab & Importo & vbTab, -1)
                                        Exit Do
                                    End If
                                Loop
                            End If
                        End If
                    Next
                End With

                With FlexConti
                    ' Appended rows are checked for code length again, and the rows blanked by the
                    ' split are removed before records are built.
                    For konta = 0 To .RowCount - 1
                        If Trim(.TextMatrix(konta, 0)) <> "" And Len(Trim(.TextMatrix(konta, 0))) < 7 Then
                            MsgBox("Codice di conto " & Trim(.TextMatrix(konta, 0)) & "-" & Trim(.TextMatrix(konta, 1)), MsgBoxStyle.Exclamation, "QuickMastro")
                            Exit Function
                        End If
                    Next

                    konta = 0
                    Do
                        ' A grid with no coded rows reaches this point with zero rows, so this
                        ' branch ends registration and rebuilds the grid.
                        If .RowCount < 1 Then
                            errorCode = 1
                            MsgBox("Si è verificato un errore, Imposssibile effettuare un inserimento", MsgBoxStyle.Information, "QuickMastro")
                            InitGrid()
                            Exit Function
                        End If
                        If Trim(.TextMatrix(konta, 0)) = "" Then
                            .RemoveItem(konta)
                        Else
                            konta = konta + 1
                        End If
                    Loop Until konta > .RowCount - 1
                End With

                ' Only indices 1 to 9 are used. Each slot describes one grid row of the record
                ' being built.
                Dim wrecord2(9) As RecordExporter.FixedCharLayoutOne
                Dim rateDare As Decimal
                Dim rateAvere As Decimal
                Dim lista_regmovcont_Inseriti As List(Of FileHelper.RecordEntry)

                rateDare = 0
                rateAvere = 0
                errorCode = 0
                CausSeq = " "
                controgirobrv = " 12345678 "
                indiceNumeroRecordInseriti = 0
                lista_regmovcont_Inseriti = New List(Of FileHelper.RecordEntry)
                With FlexConti
                    ' Every record holds nine rows. For example, 20 rows produce three records,
                    ' starting at rows 0, 9 and 18. The last record holds two real rows and seven
                    ' padding slots.
                    For konta = 0 To .RowCount - 1 Step 9
                        For ciclo2 = 1 To 9
                            ri = konta + ciclo2 - 1
                            If ri <= .RowCount - 1 Then
                                wrecord2(ciclo2).Part1 = CType(.TextMatrix(ri, 0), Char())
                                wrecord2(ciclo2).Part5 = CType(" ", Char())
                                wrecord2(ciclo2).Part6 = CType("D", Char())
                                cosaErrata = .TextMatrix(ri, 2)
                                Importo = CDec(Val(AmountFormatter.NormalizeDecimalText(cosaErrata)))
                                ' The side flag is "D" unless the Dare cell parses to 0, in which
                                ' case the Avere amount is taken and the flag becomes "A".
                                If Importo = 0 Then
                                    cosaErrata = .TextMatrix(ri, 3)
                                    Importo = CDec(Val(AmountFormatter.NormalizeDecimalText(cosaErrata)))
                                    wrecord2(ciclo2).Part6 = CType("A", Char())
                                End If
                                ' Str always uses a period as the decimal separator and puts a
                                ' leading space before positive numbers, which Trim removes. For
                                ' example, 1234.5 becomes "1234.5".
                                wrecord2(ciclo2).Part2 = CType(Str(Importo).Trim(), Char())
                                wrecord2(ciclo2).Part7 = CType(Space(25), Char())
                                If New String(wrecord2(ciclo2).Part6) = "D" Then
                                    rateDare = rateDare + Importo
                                Else
                                    rateAvere = rateAvere + Importo
                                End If
                            Else
                                ' Slots past the last grid row are padded with a blank 7-character
                                ' code, amount 0 and side "D", so every record still fills all
                                ' nine lines.
                                wrecord2(ciclo2).Part1 = CType(Space(7), Char())
                                wrecord2(ciclo2).Part5 = CType(" ", Char())
                                wrecord2(ciclo2).Part6 = CType("D", Char())
                                Importo = 0
                                wrecord2(ciclo2).Part2 = CType(Str(Importo).Trim(), Char())
                                wrecord2(ciclo2).Part7 = CType(Space(25), Char())
                            End If
                        Next

                        BatchRunner.ChkFile("PRIMANOTA", True)
                        ApolloAPI.sx_GoBottom()
                        NumeroRecord = AmountFormatter.NormalizeTextSafe(ApolloAPI.sx_GetString("NUMREG"))
                        ' The new record number is derived from the NUMREG of the bottom record.
                        ' When IncrementWithLimits answers "ERRORE", all tables are closed and the
                        ' form is closed. Records appended in earlier passes of this loop stay
                        ' written.
                        NumeroRecord = AmountFormatter.IncrementWithLimits(NumeroRecord)
                        If NumeroRecord = "ERRORE" Then
                            ApolloAPI.sx_CloseAll()
                            Me.Close()
                            Exit Function
                        End If
                        ApolloAPI.sx_AppendBlank()
                        ' Turns DD/MM/YYYY into DDMMYYYY by taking characters 1-2, 4-5 and 7-10.
                        ' DATADOC receives the same value as DATAREG.
                        DataReg = Mid(AppStr, 1, 2) & Mid(AppStr, 4, 2) & Mid(AppStr, 7, 4)
                        LDatadoc = DataReg
                        ApolloAPI.sx_Replace("NUMREG", 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(NumeroRecord)))
                        ApolloAPI.sx_Replace("DATAREG", 1024, ByteConverter.ToDefaultBytes(DataReg))
                        ApolloAPI.sx_Replace("DATADOC", 1024, ByteConverter.ToDefaultBytes(LDatadoc))
                        ApolloAPI.sx_Replace("DESCRI", 1024, ByteConverter.ToDefaultBytes(controgirobrv))
                        ApolloAPI.sx_Replace("TIPO", 1024, ByteConverter.ToDefaultBytes("G"))
                        ' CAUSALE is the one-character CausSeq padded with two spaces, three
                        ' characters in all.
                        ApolloAPI.sx_Replace("CAUSALE", 1024, ByteConverter.ToDefaultBytes(CausSeq & Space(2)))
                        For ciclo = 1 To 9
                            riga = ciclo - 1
                            Codice = Mid(New String(wrecord2(ciclo).Part1), 1, 7)
                            ' The amount is trimmed, padded with nine spaces and cut to nine
                            ' characters, so it always occupies exactly nine positions,
                            ' left-aligned.
                            AppImporto = Mid(Trim(AmountTools.AppHelpers.FormatFixedWidth(New String(wrecord2(ciclo).Part2), 9)) & Space(9), 1, 9)
                            SegnoImporto = Mid(New String(wrecord2(ciclo).Part6), 1, 1)
                            AppDescri = Mid(New String(wrecord2(ciclo).Part7), 1, 14)
                            appStato = Mid(New String(wrecord2(ciclo).Part5), 1, 1)
                            wKey = "RIGA" & Trim(Str(riga))
                            ' Each RIGA field is code (7), amount (9), side (1), description (14)
                            ' and state (1), 32 characters in all. The description part is always
                            ' blank because Part7 was filled with spaces.
                            ApolloAPI.sx_Replace(wKey, 1024, ByteConverter.ToDefaultBytes(Codice & AppImporto & SegnoImporto & AppDescri & appStato))
                            wKey1 = "NOTA" & Trim(Str(riga))
                            ApolloAPI.sx_Replace(wKey1, 1024, ByteConverter.ToDefaultBytes(""))
                        Next
                        ' TOTALE is written as 0 for every record. indiceNumeroRecordInseriti
                        ' counts the records written and later advances CONTATORE.
                        ApolloAPI.sx_PutDouble("TOTALE", 0)
                        indiceNumeroRecordInseriti = indiceNumeroRecordInseriti + 1
                        ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                        ApolloAPI.sx_Close()
                        ' When AppState.IsReadOnly is set, each new NUMREG is collected with "A"
                        ' and the archive document type. After the loop, the whole list is
                        ' exported once under a name built from AppState.ArchiveKey.
                        If AppState.IsReadOnly Then
                            Dim nuovaVoce As New FileHelper.RecordEntry
                            nuovaVoce.Title = NumeroRecord
                            nuovaVoce.Detail = "A"
                            nuovaVoce.Note = AppState.ArchiveDocumentType
                            lista_regmovcont_Inseriti.Add(nuovaVoce)
                        End If
                    Next
                End With
                If AppState.IsReadOnly Then
                    FileHelper.ExportRecords(FileHelper.BuildStampedName(AppState.ArchiveKey), lista_regmovcont_Inseriti)
                End If
                BatchRunner.RunUnorderedBatch("PRIMANOTA", True)
                ApolloAPI.sx_Go(1)
                ' Record 1's CONTATORE is advanced by the number of records just written, and
                ' DATAAGG is stamped with AppState.CurrentDateTimeText.
                wRecordCounter = CInt(ApolloAPI.sx_GetDouble("CONTATORE"))
                wRecordCounter = wRecordCounter + indiceNumeroRecordInseriti
                ApolloAPI.sx_PutDouble("CONTATORE", wRecordCounter)
                ApolloAPI.sx_Replace("DATAAGG", 1024, ByteConverter.ToDefaultBytes(AppState.CurrentDateTimeText))
                ApolloAPI.sx_Select(BatchRunner.SecondCursor2)
                ApolloAPI.sx_Close()
                ApolloAPI.sx_CloseAll()
                BatchRunner.OpenReportAmountColumnTable("PRIMANOTA", True)
                ApolloAPI.sx_Go(1)
                ' After OpenReportAmountColumnTable, record 1 gets STATO "-" and SEGNO "A".
                ApolloAPI.sx_Replace("STATO", 1024, ByteConverter.ToDefaultBytes("-"))
                ApolloAPI.sx_Replace("SEGNO", 1024, ByteConverter.ToDefaultBytes("A"))
                ApolloAPI.sx_Close()
                Connections.LicenseVerifier.RunProcess(AppState.ReportTargetText, False, False, False)
                Connections.LicenseVerifier.RunProcess(AppState.ReportNotesText, False, False, False)
                ' RebalanceAccounts runs after both RunProcess calls, the last step before the
                ' success message.
                AccountBalancing.BalanceProcessor.RebalanceAccounts()
                errorCode = 1
                MsgBox("Registrazione completata", MsgBoxStyle.Information, "QuickMastro")
                RegisterEntries = True
            End If
        End If
    End Function
	
	''' <summary>
	''' Normalises amount cells and moves the cursor after an edit, and starts the account lookup
	''' after a code edit. A nonzero amount clears the other amount column on the same row, so a row
	''' carries only one side.
	''' </summary>
	Private Sub FlexConti_CellEndEdit(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellEndEdit
		With Me.FlexConti
			If eventArgs.ColumnIndex = 2 Or eventArgs.ColumnIndex = 3 Then
				Dim appa As String
				Dim cellText As String = .TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex)
				' The typed text is normalised, parsed with Val and rewritten with two decimals.
				' Text that Val cannot parse becomes 0.
				appa = AmountFormatter.FormatDecimal(CDec(Val(AmountFormatter.NormalizeDecimalText(cellText))), 2)
				.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex) = appa
				' A nonzero amount finishes the row: the cursor jumps to column 0 of the next row
				' and the totals are refreshed. A zero amount moves only one column to the right.
				If Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex))) <> 0 Then
					If eventArgs.ColumnIndex = 2 Then
						.TextMatrix(eventArgs.RowIndex, 3) = ""
					Else
						.TextMatrix(eventArgs.RowIndex, 2) = ""
					End If
                    Me.FlexConti.NextCurrentRow = eventArgs.RowIndex + 1
					Me.FlexConti.Col = 0
					Me.FlexConti.NextCurrentCol = 0
                    UpdateTotals()
					Exit Sub
				Else
                    Me.FlexConti.NextCurrentRow = eventArgs.RowIndex
					If eventArgs.ColumnIndex < 3 Then
						Me.FlexConti.Col = eventArgs.ColumnIndex + 1
						Me.FlexConti.NextCurrentCol = eventArgs.ColumnIndex + 1
					Else
						' A zero in Avere is the last column, so the cursor wraps to column 0 of
						' the next row.
						Me.FlexConti.NextCurrentRow = eventArgs.RowIndex + 1
						Me.FlexConti.Col = 0
						Me.FlexConti.NextCurrentCol = 0
					End If
                End If
            End If

            ' Any edit of the code column runs LookupAccount, which overwrites both code and
            ' description and sends the cursor to Dare.
            If eventArgs.ColumnIndex = 0 Then
                LookupAccount(eventArgs.RowIndex)
                Me.FlexConti.NextCurrentCol = 2
            End If

        End With
    End Sub

    ''' <summary>
    ''' Editing is refused by default. Column 0 is always editable. Dare and Avere are editable only
    ''' once the row has a code, and the description column is never editable, so it changes only
    ''' through LookupAccount.
    ''' </summary>
    Private Sub FlexConti_CellBeginEdit(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexConti.CellBeginEdit
        eventArgs.Cancel = True
        If (eventArgs.ColumnIndex = 0) Then
            eventArgs.Cancel = False
        End If
        If Trim(Me.FlexConti.TextMatrix(eventArgs.RowIndex, 0)) <> "" Then
            If eventArgs.ColumnIndex = 2 Then
                eventArgs.Cancel = False
            End If
            If eventArgs.ColumnIndex = 3 Then
                eventArgs.Cancel = False
            End If
        Else
            ' Trying to enter an amount on a row without a code sends the cursor back to the code
            ' column.
            If eventArgs.ColumnIndex = 2 Or eventArgs.ColumnIndex = 3 Then
                Me.FlexConti.Col = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks the document date when the field loses focus. An unparsable date is rejected, reset
    ''' to AppState.CurrencyCode and keeps focus. Dates before AppState.CurrencyCode or after
    ''' AppState.CurrencySymbol only show a warning dialog and are accepted.
    ''' </summary>
    Private Sub mskDataDoc_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles mskDataDoc.Validating
        Dim formatter As New QuickMastro.DateFormatter
        ' controlli sulla congruità della data documento
        On Error GoTo FGHJ
        ' The checks run only while the form is visible, so no dialogs appear while it is hidden.
        If Me.Visible = True Then
            Me.mskDataDoc.Text = formatter.Format(mskDataDoc.Text, "DD/MM/YYYY")
            If IsDate(mskDataDoc.Text) = False Then
                MsgBox("Data non corretta", MsgBoxStyle.Exclamation, "QuickMastro")
                mskDataDoc.Text = AppState.CurrencyCode
                eventArgs.Cancel = True
                mskDataDoc.Focus()
                Exit Sub
            End If
            ' CDate on the typed text and on both AppState values can throw. Any such error jumps
            ' to FGHJ.
            Dim dataconvert_prima As Date = CDate(mskDataDoc.Text)
            If dataconvert_prima < CDate(AppState.CurrencyCode) Then
                Dim avvisoInizio As New Dialogs.MessageDialog
                avvisoInizio.lblTesto.Text = "Data documento Prima dell'inizio esercizio corrente"
                avvisoInizio.ShowDialog()
            End If
            If dataconvert_prima > CDate(AppState.CurrencySymbol) Then
                Dim avvisoOggi As New Dialogs.MessageDialog
                avvisoOggi.lblTesto.Text = "Data documento supera la data odierna"
                avvisoOggi.ShowDialog()
            End If
        End If
        Exit Sub
' Any runtime error in the checks above ends here: a generic message, Cancel set so focus stays in
' the field, and the field text left as it was.
FGHJ:
        MsgBox("Data non corretta", MsgBoxStyle.Exclamation, "QuickMastro")
        eventArgs.Cancel = True
        mskDataDoc.Focus()
    End Sub
End Class
End Namespace
