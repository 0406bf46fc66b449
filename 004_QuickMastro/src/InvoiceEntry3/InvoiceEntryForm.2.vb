' Sets up the invoice entry form. The constructor builds and themes the controls, stores the key
' as the mode code, derives a line count from it, and fills the VAT period label and reference
' year before running ResetForm and RecalculateWithholding. ResetForm2 clears the attachment and
' header fields, rebuilds both grids through ConfigureGrids, loads the last document and only then
' shows AccountCode as the progressive number. ConfigureGrids lays out the eight-column FlexConti
' and FlexRatei grids with fixed widths, types, alignment and headers, and reads AppState flags to
' decide which optional columns and withholding fields appear.
Imports ControlTheming
Imports AmountTools
Imports ModeRouting
Imports SessionState

Namespace InvoiceEntry3
    Partial Friend Class InvoiceEntryForm
        Inherits System.Windows.Forms.Form

        Public WithEvents btnNextNum As System.Windows.Forms.Button
        Public WithEvents LabelMaxLimite As System.Windows.Forms.Label

        Public IsNewDocument As Boolean = False
        Public DocumentType As String = ""
        Public VatNumber As String = ""
        Public IsExternalCall As Boolean = False
        Public IsAutoClose As Boolean = False
        Private IsLoading As Boolean = True
        Private AttachmentName2 As String = ""
        Private AttachmentPath As String = ""
        Private IsEditable As Boolean = False
        Private AttachmentName As String = ""
        Private SenderCode As String = ""
        Private TaxCode As String = ""
        ''' <summary>
        ''' Each array is declared with upper bound 9, so it holds ten slots indexed 0 to 9.
        ''' </summary>
        Private RowExtraCodes(9) As String
        Private _previousAmounts(9) As String
        Private LineDescriptions(9) As String
        Private IsReadOnly As Boolean = False
        Private HideInsteadOfClose As Boolean = False
        Private HasPendingChanges As Boolean = False
        Private PendingMessage As String = ""
        Private ClosedByEscape As Boolean = False
        Private IsDirty As Boolean = False
        Private LoadedText As String = ""
        Private IsDeferredVat As Boolean = False
        Private _lineCount As Integer = 0
        Private PendingCodeInput As String = ""

        Public Sub New(ByVal Chiave As String)
            MyBase.New()
            BuildControls()

            AppUtilities.AutoForeColorControls(Me, Color.Empty, Nothing)
            AppHelpers.StyleStatusBar(StatusBar1)

            ' The key passed in becomes the mode code that ParseModeCode reads on the next line.
            DocumentType2 = Chiave
            Call ModeRouter.ParseModeCode(DocumentType2, LastRecordIndex)
            ' A zero index leaves _lineCount at its initial 0; otherwise the header row height is
            ' subtracted, so an index of 12 with a header height of 2 gives 10.
            If LastRecordIndex <> 0 Then
                _lineCount = LastRecordIndex - AppState.HeaderRowHeight
            End If

            IsAttachmentChanged = False
            _city = ""
            CheckDigit = ""

            '--- Data di sistema
            lblPeriodoIVA.Text = AppState.DisplayFooterText & Chr(32) & AppState.InizioAnnoIVA
            ' The cast throws if AppState.KeyInput cannot be converted to a Date; the "0000"
            ' format pads the year to four digits, so year 987 shows as "0987".
            txtAnnoFatRif.Text = CType(AppState.KeyInput, Date).Year.ToString("0000")

            Call ResetForm()

            Call RecalculateWithholding()

            ' Cleared again after ResetForm and RecalculateWithholding, so the form never opens
            ' marked as having a changed attachment, whatever those calls set.
            IsAttachmentChanged = False
        End Sub

        Public Sub ResetForm2()
            AttachmentName2 = ""
            AttachmentPath = ""
            ' Both attachment buttons are hidden together with the name and path being emptied, so
            ' no button points at a cleared attachment.
            cmdEraseAllegato.Visible = False
            cmdShowAllegato.Visible = False

            '--- Desk Testata
            mskDeskOp.Text = ""
            lblPartitaIVA.Text = ""

            Call ConfigureGrids()
            Call LoadLastDocument()
            '--- Progressivo
            mskProgress.Text = AccountCode
        End Sub

        Private Sub ConfigureGrids()
            ' The grid is hidden while its layout is applied and made visible once the column
            ' setup is finished.
            With FlexConti
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                Dim sizeFontCommons As Integer = 9

                .GridColor = Color.LightGray
                .SetGridStyle = Global.UC_FLEXGRID.UC_DataGridView.GridStyleEnum._3D_Grid
                ' Headers use an 8-point font, one size below the 9-point cells; a new Font object
                ' is created on every call.
                .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", sizeFontCommons - 1)
                .RowHeadersDefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", sizeFontCommons - 1)
                .DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", sizeFontCommons)

                .ColumnCount = 8
                .FixedRows = 1
                .Visible = False
                .Font = New System.Drawing.Font("Microsoft Sans Serif", sizeFontCommons, System.Drawing.FontStyle.Regular)

                .RowCount = 9
                .Cols = 8

                ' Columns 6 and 7 hold Boolean flags and column 2 holds Decimal values, matching
                ' the centred flag columns and the right-aligned column set below.
                .set_ColDataType(6, GetType(Boolean))
                .set_ColDataType(7, GetType(Boolean))
                .set_ColDataType(2, GetType(System.Decimal))

                .set_ColWidth(0, 65)
                .set_ColWidth(1, 330)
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

                .HeaderTextValue(0, "Descr")
                .HeaderTextValue(1, "Importo")
                .HeaderTextValue(2, "Err")
                .HeaderTextValue(3, "Cont")
                .HeaderTextValue(4, "Dare")
                .HeaderTextValue(5, "Descrizione")
                .HeaderTextValue(6, "x")
                .HeaderTextValue(7, "x")

                ' Clear and ClearMergeCells run after the headers are set, and RowCount is applied
                ' again afterwards so the grid always ends with nine rows.
                .Clear()

                .ClearMergeCells()
                .RowCount = 9

                .AllowUserToOrderColumns = False

                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

                .ReadOnly = False
                .MultiSelect = False
                .EditMode = DataGridViewEditMode.EditOnKeystroke
                .SelectionMode = DataGridViewSelectionMode.CellSelect
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True

                .ColumnHeadersHeight = 32
                .RowTemplate.Height = 24
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                .ExtendLastCol = False
                ' Every column is made non-sortable, so clicking a header cannot reorder the entry
                ' rows.
                For Each col As DataGridViewColumn In .Columns
                    col.SortMode = DataGridViewColumnSortMode.NotSortable
                Next

                .OnEnterGoNextCol = True
            End With

            ' DirectCast throws InvalidCastException if column 5 is not a text box column; on
            ' success, typed text in that column is capped at 30 characters.
            DirectCast(FlexConti.Columns(5), DataGridViewTextBoxColumn).MaxInputLength = 30

            FlexConti.Visible = True

            ' When totals are visible, the withholding text boxes and labels are shown and flag
            ' column 7 is revealed.
            If AppState.IsVisibleTotals Then
                txtRitAcconto.Visible = True
                lblRitAcconto.Visible = True
                txtAltreRitenute.Visible = True
                lblAltreRitenute.Visible = True
                txtCompensoRitAccto.Visible = True
                lblCompensoRitAccto.Visible = True

                FlexConti.set_ColHidden(7, False)
            Else
                ' This branch only hides column 7; the withholding controls keep whatever
                ' visibility they already had.
                FlexConti.set_ColHidden(7, True)
            End If

            'Ratei
            With FlexRatei
                ' FlexRatei repeats the FlexConti layout steps but with its own widths, date
                ' columns and headers.
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                Dim sizeFontCommons As Integer = 9

                .GridColor = Color.LightGray
                .SetGridStyle = Global.UC_FLEXGRID.UC_DataGridView.GridStyleEnum._3D_Grid
                .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", sizeFontCommons - 1)
                .RowHeadersDefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", sizeFontCommons - 1)
                .DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", sizeFontCommons)

                .ColumnCount = 8
                .FixedRows = 1
                .Visible = False
                .Font = New System.Drawing.Font("Microsoft Sans Serif", sizeFontCommons, System.Drawing.FontStyle.Regular)

                .RowCount = 9
                .Cols = 8

                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                ' Clear runs both before the widths are set and again after the headers, and
                ' RowCount is reset to nine after the second Clear.
                .Clear()

                .set_ColWidth(0, 70)
                .set_ColWidth(1, 320)
                .set_ColWidth(2, 100)
                .set_ColWidth(3, 80)
                .set_ColWidth(4, 80)
                .set_ColWidth(5, 70)
                .set_ColWidth(6, 100)
                .set_ColWidth(7, 60)

                ' Columns 3 and 4 hold Date values and display as day/month/year, for example
                ' 05/03/2024.
                .set_ColDataType(3, GetType(Date))
                .set_ColDataType(4, GetType(Date))
                .Columns(3).DefaultCellStyle.Format = "dd/MM/yyyy"
                .Columns(4).DefaultCellStyle.Format = "dd/MM/yyyy"

                .set_ColAlignment(0, DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(2, DataGridViewContentAlignment.MiddleRight)
                .set_ColAlignment(3, DataGridViewContentAlignment.MiddleRight)
                .set_ColAlignment(4, DataGridViewContentAlignment.MiddleRight)
                .set_ColAlignment(5, DataGridViewContentAlignment.MiddleRight)
                .set_ColAlignment(6, DataGridViewContentAlignment.MiddleRight)
                .set_ColAlignment(7, DataGridViewContentAlignment.MiddleRight)

                .HeaderTextValue(0, "Descr")
                .HeaderTextValue(1, "Importo")
                .HeaderTextValue(2, "Err")
                .HeaderTextValue(3, "Dal")
                .HeaderTextValue(4, "Al")
                .HeaderTextValue(5, "R.I.")
                .HeaderTextValue(6, "C.Prev.")
                .HeaderTextValue(7, "Rit.Acc.")

                .Clear()

                .ClearMergeCells()
                .RowCount = 9

                .AllowUserToOrderColumns = False

                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

                .ReadOnly = False
                .MultiSelect = False
                .EditMode = DataGridViewEditMode.EditOnKeystroke
                .SelectionMode = DataGridViewSelectionMode.CellSelect
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True

                .ColumnHeadersHeight = 32
                .RowTemplate.Height = 24

                For Each col As DataGridViewColumn In .Columns
                    col.SortMode = DataGridViewColumnSortMode.NotSortable
                Next

                .OnEnterGoNextCol = True

                ' Unlike FlexConti, this grid is made visible inside its own setup block.
                .Visible = True
            End With

            'EVR
            If Not AppState.IsAutoSave Then
                FlexConti.set_ColHidden(6, True)
            Else
                FlexConti.set_ColHidden(6, False)
            End If

        End Sub
    End Class
End Namespace
