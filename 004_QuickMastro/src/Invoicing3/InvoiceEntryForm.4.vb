' Sets up the invoice-entry grid, prepares the form for a new invoice and provides a lookup popup
' for the active control. InitializeNewInvoice drives startup: it loads rows, rebuilds the grid,
' resets fields, then reads settings and the next document number through Apollo calls that always
' open a table, position it, read and close it. The shared _dataLoaded flag stays set while
' loading runs and is cleared at the end. OpenProductSearch checks that flag and sets it for the
' length of its dialog, so the search cannot start again while loading or searching.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports UC_FLEXGRID.UC_DataGridView
Namespace Invoicing3
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Rebuilds the grid from scratch with 14 columns and 1480 empty rows. Hidden columns keep
	''' their indexes, so code reading cells by column number is not affected by which columns are
	''' visible.
	''' </summary>
	Private Sub ConfigureGrid()
		
		Dim ColWidth As Integer
		
		With flexFatture
			
			Dim FontSize As Integer
			
			FontSize = 9
			
			.SetGridStyle = 7
			
			.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Verdana", FontSize - 1)
			.RowHeadersDefaultCellStyle.Font = New System.Drawing.Font("Verdana", FontSize - 1)
			
			.DefaultCellStyle.Font = New System.Drawing.Font("Verdana", FontSize)
			
			.ColumnCount = 14
			.FixedRows = 1
			.Font = New System.Drawing.Font("Verdana", FontSize, System.Drawing.FontStyle.Regular)
			
			' Content and merges are cleared before RowCount goes to 0 and back to 1480, and
			' FixedRows is set again after the reset to keep the header row.
			.Clear()
			.ClearMergeCells(-1)
			
			.RowCount = 0
			.FixedRows = 1
			.FixedCols = 0
			.RowCount = 1480
			
			' Columns 9 and 10 hold Boolean values, which is why they are centred; both are hidden
			' at the end of this method.
			.set_ColDataType(9, GetType(Boolean))
			.set_ColDataType(10, GetType(Boolean))
			
			.HeaderTextValue(0, "Cod.Arti.")
			.HeaderTextValue(1, "Descrizione")
			.HeaderTextValue(2, "UM")
			.HeaderTextValue(3, "#")
			.HeaderTextValue(4, "Cod.Barre")
			.HeaderTextValue(5, "Prezzo")
			.HeaderTextValue(6, "Quantità")
			.HeaderTextValue(7, "Sconto1")
			.HeaderTextValue(8, "Sconto2")
			.HeaderTextValue(9, "Sc3")
			.HeaderTextValue(10, "Ivato")
			.HeaderTextValue(11, "Netto")
			.HeaderTextValue(12, "Cod.Iva")
			.HeaderTextValue(13, "Tot. Netto")
			
			' These casts assume columns 1 and 3 are text box columns; any other column type
			' throws InvalidCastException.
			CType(.Columns(1), DataGridViewTextBoxColumn).MaxInputLength = 700
			CType(.Columns(3), DataGridViewTextBoxColumn).MaxInputLength = 2
			
			.set_ColAlignment(0, DataGridViewContentAlignment.MiddleLeft)
			.set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
			.set_ColAlignment(2, DataGridViewContentAlignment.MiddleRight)
			.set_ColAlignment(3, DataGridViewContentAlignment.MiddleLeft)
			.set_ColAlignment(4, DataGridViewContentAlignment.MiddleRight)
			.set_ColAlignment(5, DataGridViewContentAlignment.MiddleRight)
			.set_ColAlignment(6, DataGridViewContentAlignment.MiddleRight)
			.set_ColAlignment(7, DataGridViewContentAlignment.MiddleRight)
			.set_ColAlignment(8, DataGridViewContentAlignment.MiddleRight)
			.set_ColAlignment(9, DataGridViewContentAlignment.MiddleCenter)
			.set_ColAlignment(10, DataGridViewContentAlignment.MiddleCenter)
			.set_ColAlignment(11, DataGridViewContentAlignment.MiddleRight)
			.set_ColAlignment(12, DataGridViewContentAlignment.MiddleLeft)
			.set_ColAlignment(13, DataGridViewContentAlignment.MiddleRight)
			
			.AllowUserToOrderColumns = False
			
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			
			.ReadOnly = False
			.MultiSelect = False
			.EditMode = DataGridViewEditMode.EditOnKeystroke
			.SelectionMode = DataGridViewSelectionMode.CellSelect
			
			.DefaultCellStyle.WrapMode = DataGridViewTriState.True 'SETTA AD A CAPO LA GRIGLIA
			
			.ColumnHeadersHeight = 32
			.RowTemplate.Height = 24
			.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			
			.OnEnterGoNextCol = True
			
			.ExtendLastCol = False
			
			'QUESTO SERVE PER EVITARE CHE IL DATA GRID ORDINI RIORDINI GLI ELEMENTI IN BASE ALLA COLONNA SU CUI SI CLICCA
			Dim col As DataGridViewColumn
			For Each col In .Columns
				
				col.SortMode = DataGridViewColumnSortMode.NotSortable
				
			Next col
			
			' The width is capped at 1200 before the proportional widths are computed. Example: a
			' width of 1400 becomes 1200; 1200/7 is about 171.4, so column 1 gets 571, column 4
			' gets 121 and column 5 gets 151 after the implicit conversion to Integer.
			ColWidth = .Width
			
			If ColWidth > 1200 Then
				ColWidth = 1200
			End If
			
			.set_ColWidth(0, 120)
			.set_ColWidth(1, ColWidth / 7 + 400)
			.set_ColWidth(2, 60)
			.set_ColWidth(3, 50)
			.set_ColWidth(4, ColWidth / 7 - 50)
			.set_ColWidth(5, ColWidth / 7 - 20)
			.set_ColWidth(6, 60)
			.set_ColWidth(7, ColWidth / 7 - 50)
			.set_ColWidth(8, 70)
			.set_ColWidth(9, 40)
			.set_ColWidth(10, 40)
			.set_ColWidth(11, 85)
			.set_ColWidth(13, 60)
			
			.set_ColHidden(8, True)
			.set_ColHidden(12, True)
			
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			
			'''Necessario accorciare le colonne per il cliente tedesco
			If SessionState.AppState.RecentFiles(_documentType) = 4 Or SessionState.AppState.RecentFiles(_documentType) = 0 Then
				' When the setting is 4 or 0, the widths of columns 2, 3, 4, 7 and 11 are then
				' added to the description column, so the visible total stays about the same;
				' column 13 is hidden, but its width is not added.
				.set_ColHidden(2, True)
				.set_ColHidden(3, True)
				.set_ColHidden(4, True)
				.set_ColHidden(7, True)
				.set_ColHidden(11, True)
				.set_ColHidden(13, True)
				
				'''Colonna descrizione articolo leggermente aumentata
				.set_ColWidth(1, .get_get_ColWidth(1) + .get_get_ColWidth(2) + .get_get_ColWidth(3) + .get_get_ColWidth(4) + .get_get_ColWidth(7) + .get_get_ColWidth(11))
			End If
			
			.set_ColHidden(9, True)
			.set_ColHidden(10, True)
			
		End With
		
		' The second grid, FlexTemp, is emptied as well.
		FlexTemp.RowCount = 0
		
	End Sub
	
	''' <summary>
	''' Order matters: rows load before ConfigureGrid runs, and the document code, customer, EAN
	''' flag and payment type are read before RecalculateTotals.
	''' </summary>
	Private Sub InitializeNewInvoice()
		
		Dim Conta As String
		
		Conta = ""
		
		ssTAB_FT_CORPO.SelectTab(0)
		
		'DEVO CHIUDERE IL TOTALI PRIMA DI ENTRARE
		AmountTools.AppHelpers.SetControlsEnabled(frameTotFattura, False)
		
		LoadInvoiceRows()
		
		QuantityLabel.Text = "0"
		_dataLoaded = True
		
		ConfigureGrid()
		
		SizeAndCenterForm()
		
		ResetFields()
		
		' Each settings table is positioned on record 1 before its field is read.
		Data.BatchRunner.OpenReportAmountColumnTable("", True)
		Apollo.ApolloAPI.sx_Go(1)
		
		_documentCode = Apollo.ApolloAPI.sx_GetString("93816")
		Apollo.ApolloAPI.sx_Close()
		
		Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
		Apollo.ApolloAPI.sx_Go(1)
		_currentCustomer = Apollo.ApolloAPI.sx_GetString("77052").Trim()
		
		' The second table stays open and moves to the record numbered _documentType to read the
		' EAN search flag and payment type.
		Apollo.ApolloAPI.sx_Go(_documentType)
		If Apollo.ApolloAPI.sx_GetString("47106") = "1" Then
			chkRicercaEan.Checked = True
		Else
			chkRicercaEan.Checked = False
			
		End If
		
		'GESTIONE VISIONE CATALOGO
		_paymentType = Apollo.ApolloAPI.sx_GetInteger("60746")
		
		Apollo.ApolloAPI.sx_Close()
		
		RecalculateTotals(False)
		
		_dataLoaded = True
		
		SessionState.AppState.DosArea = "2" ' Setto il DosArea delle ricerche generali a 2
		Data.BatchRunner.OpenReportNameColumnTable("", True) ' Carico tutto lo storico
		
		Dim NumDoc As String
		
		' GoBottom puts the cursor on the last history record, so the number read below is the
		' latest one.
		RecordCount = Apollo.ApolloAPI.sx_RecCount()
		Apollo.ApolloAPI.sx_GoBottom()
		_isEditing = False
		
		' With an empty history, the starting number comes from the literal, normalized through
		' Val, and _isEditing is set only on this path.
		If RecordCount = 0 Then ' Solo se sono in nuova carico il numerario standard
			NumDoc = "60844"
			If VB.Trim(NumDoc) = "" Or Val(NumDoc) = 0 Then
				NumDoc = "1"
			End If
			
			NumDoc = Val(NumDoc).ToString()
			
			_isEditing = True
			
		Else
			
			' Val yields 0 for a non-numeric field, so the proposal becomes 1. Example: a last
			' number of 41 proposes 42.
			NumDoc = CStr(Val(Apollo.ApolloAPI.sx_GetString("29616")))
			NumDoc = (CDbl(NumDoc) + 1).ToString()
			
		End If
		
		Apollo.ApolloAPI.sx_Close()
		
		InvoiceNumberBox.Text = NumDoc
		
		' The date is built with periods between day, month and year and no zero padding, so
		' single-digit days and months appear as one digit.
		txtDataDoc.Text = Today.Day.ToString() & VB.ChrW(46) & Today.Month.ToString() & VB.ChrW(46) & Today.Year.ToString()
		
		optFattura.Checked = True
		
		' Clearing the flag here lets OpenProductSearch run.
		_dataLoaded = False
		
	End Sub
	
	Private Sub OpenProductSearch()
		
		'STRUMENTO DI RICERCA PER DESCRIZIONE ARTICOLI
		
		If Not _dataLoaded Then
			
			_dataLoaded = True
			
			Dim GenericT As String
			Dim A_Cercare As String
			Dim newzoom As String
			Dim MiaAppo As String
			Dim RecLetti As Integer
			
			Dim Form As App.VatDetails.VatRateForm
			
			Form = New App.VatDetails.VatRateForm
			
			' ActiveControl must not be Nothing, or this line throws NullReferenceException.
			A_Cercare = Me.ActiveControl.Text
			
			A_Cercare = VB.Replace(A_Cercare, "33058", CStr(48))
			
			Form.IsClosing = False
			Form.SelectedCode = Trim(A_Cercare)
			Form.SelectedDescription = "29476"
			Form.PopulateForm()
			
			' The dialog is shown only when PopulateForm left SelectedDescription at the value set
			' above; otherwise its result is used directly.
			If Form.SelectedDescription = "29476" Then
				
				Form.ShowDialog()
				
			End If
			
			MiaAppo = Form.SelectedCode
			newzoom = Form.SelectedDescription
			
			' Whatever code the form ends with, even an unchanged one, is written back into the
			' active control.
			Me.ActiveControl.Text = MiaAppo
			
			Form.Close()
			Form.Dispose()
			
			' The flag is cleared before LoadInvoiceRows, matching the state InitializeNewInvoice
			' leaves.
			_dataLoaded = False
			
			LoadInvoiceRows()
			
		End If
		
	End Sub
	
End Class
End Namespace
