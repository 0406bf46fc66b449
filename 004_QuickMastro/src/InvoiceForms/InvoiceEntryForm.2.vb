' Runs an invoice entry form. The constructor parses its mode string into a record index and
' derives a line count from it. It then loads the form and computes the withholding total, and
' locks the fields with a message when the amount box holds an unexpected value. ResetForm clears
' the attachment state, rebuilds both eight-column grids through ConfigureFlexGrids and reloads
' the progress text. Columns are addressed by fixed index throughout, so the setup keeps users
' from reordering or sorting them.
Namespace InvoiceForms
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' The constructor compares this box's uppercased text with a string table value, and any
	''' mismatch puts the whole form into read-only mode.
	''' </summary>
	Public WithEvents AmountBox As mrTextbox.mrTextbox

	Public IsEditable As Boolean = False
	Public ActionCode As String = ""
	Public ModeText As String
	Public HasChanges As Boolean = False
	Public ExcludeCompetence As Boolean = False
	Private AllegatoPath As String = ""
	Private AllegatoName As String = ""
	Private IsAttachmentLoaded As Boolean = False
	Private AttachmentName As String = ""
	''' <summary>
	''' A bound of 9 gives ten elements, indices 0 to 9, one more than the nine rows each grid is
	''' given.
	''' </summary>
	Private RowDescriptions(9) As String
	Private _gridRowLabels(9) As String
	Private RowNotes(9) As String
	Private IsReadOnly As Boolean = False
	Private CanClearRow As Boolean = False
	Private CanDeleteRow As Boolean = False
	Private PendingNote As String = ""
	Private ClosedWithEscape As Boolean = False
	Private IsRitenutaEnabled As Boolean = False
	''' <summary>
	''' Stays 0 unless the constructor receives a nonzero record index.
	''' </summary>
	Private _lineCount As Integer = 0
	Private _originalCode As String = ""
	Private _defaultCategory As String = ""
	Private PeriodCode As String = ""

#Region " Windows Form Designer generated code "
	
	''' <summary>
	''' Order matters: bootstrap runs first, then the designer creates the controls, and theming and
	''' field setup run only once those controls exist.
	''' </summary>
	Public Sub New(ByVal mode As [String])
		Hooks.Bootstrap.Initialize()
		
		InitializeComponent()
		
		ControlTheming.AppUtilities.ApplyDefaultTheme(Me, Nothing, Nothing)
		AmountTools.AppHelpers.StyleStatusBar(StatusBar1)
		
		ModeText = mode
		' RecordIndex is read right after this call, and a value of 0 leaves _lineCount at 0.
		ModeRouting.ModeRouter.ParseModeCode(ModeText, RecordIndex)
		If RecordIndex <> 0 Then
			' For example, a record index of 12 with a header row height of 2 gives a line count
			' of 10.
			_lineCount = RecordIndex - SessionState.AppState.HeaderRowHeight
		End If
		IsAttachmentChanged = False
		_pendingValue = ""
		CustomerPostalCode = Resources2.StringTable.GetString2(46)
		' The label joins the session footer text, a separator from the string table and the
		' current year text.
		lblPeriodoIVA.Text = SessionState.AppState.DisplayFooterText & Resources2.StringTable.GetString2(59918) & SessionState.AppState.CurrentYearText
		txtAnnoFatRif.Text = ""
		frameElenchi.Visible = False
		InitializeForm()
		' Runs after InitializeForm, so it works on whatever values that call loaded into the
		' fields.
		ComputeWithholdingTotal()
		' UCase makes the check ignore the case of the box's text, but the table value must itself
		' be uppercase to ever match.
		If UCase(AmountBox.Text) <> Resources2.StringTable.GetString2(360) Then
			DisableFormFields()
			LabelMESSAGGIO.Text = Resources2.StringTable.GetString2(482632)
			LabelMESSAGGIO.Visible = True
		End If
		' Reset a second time so any attachment change flagged during InitializeForm or the total
		' computation is discarded, leaving the form unchanged.
		IsAttachmentChanged = False
		' The check box is visible only when the report owner text equals the stored value.
		If SessionState.AppState.ReportOwnerText <> Resources2.StringTable.GetString2(106) Then
			chkIVADiCassa.Visible = False
		End If
	End Sub
#End Region

    ''' <summary>
    ''' Clears the attachment path and name and hides both attachment buttons. Rebuilding the grids
    ''' also empties them. ReadProgressCode must run before ProgressText is copied into the masked
    ''' box.
    ''' </summary>
    Public Sub ResetForm()
        AllegatoPath = ""
        AllegatoName = ""

        cmdEraseAllegato.Visible = False
        cmdShowAllegato.Visible = False
        mskDeskOp.Text = ""
        lblPartitaIVA.Text = ""
        chkEscludiCompetenza.Checked = False
        ConfigureFlexGrids()
        ReadProgressCode()
        mskProgress.Text = ProgressText
    End Sub
	
	''' <summary>
	''' Sets up both grids with the same pattern: fonts, sizes, column types, widths, alignments and
	''' headers, then a clear and a row count reset. It ends by choosing whether FlexConti's last
	''' two columns are shown.
	''' </summary>
	Private Sub ConfigureFlexGrids()
		With FlexConti
			.FlexDataSource.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.FlexDataSource.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			' Cells use size 9, while the column and row headers use one point less (8).
			Dim Size As Integer = 9
			.GridColor = Color.LightGray
			.SetGridStyle = 7
			
			.FlexDataSource.ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), Size - 1)
			.FlexDataSource.RowHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), Size - 1)
			.FlexDataSource.DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), Size)
			.ColumnCount = 8
			.FixedRows = 1
			' Kept hidden while it is configured and shown only after the setup below is complete.
			.Visible = False
			.FlexDataSource.Font = New Font(Resources2.StringTable.GetString2(26250), Size, FontStyle.Regular)
			.RowCount = 9
			.Cols = 8
			
			' Columns 6 and 7 hold Boolean flags and column 2 holds Decimal amounts; the later
			' visibility checks act on these same two flag columns.
			.set_ColDataType(6, GetType(Boolean))
			.set_ColDataType(7, GetType(Boolean))
			.set_ColDataType(2, GetType(Decimal))
			
			.set_ColWidth(0, 65)
			.set_ColWidth(1, 340)
			.set_ColWidth(2, 100)
			.set_ColWidth(3, 60)
			.set_ColWidth(4, 90)
			.set_ColWidth(5, 230)
			.set_ColWidth(6, 35)
			.set_ColWidth(7, 35)


            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleLeft)
			.set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
			.set_ColAlignment(2, DataGridViewContentAlignment.MiddleRight)
			.set_ColAlignment(3, DataGridViewContentAlignment.MiddleRight)
			.set_ColAlignment(4, DataGridViewContentAlignment.MiddleRight)
			.set_ColAlignment(5, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(6, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(7, DataGridViewContentAlignment.MiddleCenter)

            .HeaderTextValue(0, Resources2.StringTable.GetString2(330908))
			.HeaderTextValue(1, Resources2.StringTable.GetString2(374082))
			.HeaderTextValue(2, Resources2.StringTable.GetString2(6330))
			.HeaderTextValue(3, Resources2.StringTable.GetString2(39574))
			.HeaderTextValue(4, Resources2.StringTable.GetString2(2938))
			.HeaderTextValue(5, Resources2.StringTable.GetString2(482856))
            .HeaderTextValue(6, Resources2.StringTable.GetString2(482896))
            .HeaderTextValue(7, Resources2.StringTable.GetString2(482910))

            .Clear()
			.ClearMergeCells()
			' Set again after Clear and ClearMergeCells, so the grid ends with nine rows whatever
			' those calls did to the count.
			.RowCount = 9
			.AllowUserToOrderColumns = False
			.FlexDataSource.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.FlexDataSource.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			.ReadOnly = False
			
			
			.MultiSelect = False
			.EditMode = DataGridViewEditMode.EditOnKeystroke
			.SelectionMode = DataGridViewSelectionMode.CellSelect
			
			.FlexDataSource.DefaultCellStyle.WrapMode = DataGridViewTriState.True

			.FlexDataSource.ColumnHeadersHeight = 32
			.FlexDataSource.RowTemplate.Height = 24
			
			.FlexDataSource.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			.ExtendLastCol = False


            Dim column As DataGridViewColumn
			' Every column is made non-sortable, and column reordering is turned off above. This
			' keeps rows and columns at the fixed indices the rest of the code uses.
			For Each column In .FlexDataSource.Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next column
			.OnEnterGoNextCol = True
		End With
		
		' The cast assumes column 5 is a text box column and would throw otherwise; it limits
		' typed input in that column to 30 characters.
		CType(FlexConti.Columns(5), DataGridViewTextBoxColumn).MaxInputLength = 30
		
		FlexConti.Visible = True


        ' Same setup pattern as FlexConti, but with different widths and headers and with date
        ' columns instead of Boolean ones.
        With FlexRatei
            .FlexDataSource.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .FlexDataSource.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            Dim Size As Integer = 9
            .GridColor = Color.LightGray
            .SetGridStyle = 7

            .FlexDataSource.ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), Size - 1)
            .FlexDataSource.RowHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), Size - 1)
            .FlexDataSource.DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), Size)
            .ColumnCount = 8
            .FixedRows = 1
            .Visible = False
            .FlexDataSource.Font = New Font(Resources2.StringTable.GetString2(26250), Size, FontStyle.Regular)
            .RowCount = 9
            .Cols = 8
            .FlexDataSource.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .FlexDataSource.RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Clear()
            .set_ColWidth(0, 70)
            .set_ColWidth(1, 320)
            .set_ColWidth(2, 100)
            .set_ColWidth(3, 80)
            .set_ColWidth(4, 80)
            .set_ColWidth(5, 70)
            .set_ColWidth(6, 100)
            .set_ColWidth(7, 60)

            ' Columns 3 and 4 hold DateTime values shown with a format string taken from the
            ' string table.
            .set_ColDataType(3, GetType(DateTime))
            .set_ColDataType(4, GetType(DateTime))
            .FlexDataSource.Columns(3).DefaultCellStyle.Format = Resources2.StringTable.GetString2(1114)
            .FlexDataSource.Columns(4).DefaultCellStyle.Format = Resources2.StringTable.GetString2(1114)

            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(2, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(3, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(4, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(5, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(6, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(7, DataGridViewContentAlignment.MiddleRight)

            .HeaderTextValue(0, (Resources2.StringTable.GetString2(482932)))
            .HeaderTextValue(1, (Resources2.StringTable.GetString2(330870)))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(6330))
            .HeaderTextValue(3, Resources2.StringTable.GetString2(482956))
            .HeaderTextValue(4, (Resources2.StringTable.GetString2(482994)))
            .HeaderTextValue(5, Resources2.StringTable.GetString2(483028))
            .HeaderTextValue(6, Resources2.StringTable.GetString2(483044))
            .HeaderTextValue(7, Resources2.StringTable.GetString2(483090))

            .Clear()
            .ClearMergeCells()
            .RowCount = 9
            .AllowUserToOrderColumns = False
            .FlexDataSource.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .FlexDataSource.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False


            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect

            .FlexDataSource.DefaultCellStyle.WrapMode = DataGridViewTriState.True

            .FlexDataSource.ColumnHeadersHeight = 32
            .FlexDataSource.RowTemplate.Height = 24

            Dim column As DataGridViewColumn
            For Each column In .FlexDataSource.Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next column
            .OnEnterGoNextCol = True


            .Visible = True


        End With

        ' Column 6 is shown only when the session's auto-save flag is set.
        If SessionState.AppState.IsAutoSave Then
            FlexConti.set_ColHidden(6, False)
        Else
            FlexConti.set_ColHidden(6, True)
        End If

        ' Column 7 is shown when CacheMinutes is exactly 4 or when totals are visible; the VB Or
        ' evaluates both operands, which is harmless here.
        If SessionState.AppState.CacheMinutes = 4 Or SessionState.AppState.IsVisibleTotals Then
            FlexConti.set_ColHidden(7, False)
        Else
            FlexConti.set_ColHidden(7, True)
        End If
    End Sub

End Class
End Namespace
