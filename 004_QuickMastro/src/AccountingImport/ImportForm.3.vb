Imports System.Drawing.Printing
Imports mrTextbox
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports ICSharpCode.SharpZipLib.Zip
Imports MigraDoc.RtfRendering
Imports System.Net.Mail
Imports System.ComponentModel
Imports System.IO.Compression
Imports DGVPrinterHelper
Imports UC_FLEXGRID

Namespace AccountingImport
Partial Friend Class ImportForm
	Inherits System.Windows.Forms.Form
	
	'FUNZIONE PER INIZIALIZZARE LA STRUTTURA DI UNA DATAGRIDVIEW, NUMERO COLONNE, LARGHEZZE, ETC... DEL CLIENTE QUANDO CARICATA
	Public Sub ApplyGridStyle(ByRef grd As UC_DataGridView)
		With grd
			
			.AutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = Windows.Forms.DataGridViewAutoSizeRowsMode.None
			' Base font size in points: headers use s - 1, so 8 gives 7-point headers and 8-point
			' cells.
			Dim s As Integer = 8
			.SetGridStyle = 7
			'PROVIAMO A IMPOSTARE I TESTI, POI IL FOGLIO E INFINE AUTISIZE COLONNE E RIGHE
			.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), s - 1)
			.RowHeadersDefaultCellStyle.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), s - 1)
			.DefaultCellStyle.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), s)
			.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), s, System.Drawing.FontStyle.Regular)
			.AllowUserToOrderColumns = False
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			'IMPOSTA MODIFICABILE
			.ReadOnly = False
			'IMPOSTA LA SELEZIONE DI UNA RIGA SINGOLA
			.MultiSelect = False
			.EditMode = DataGridViewEditMode.EditOnKeystroke
			'CHIAVE DI RILASCIO DI SELEZIONE DELLA DATA GRID VIEW
			.SelectionMode = DataGridViewSelectionMode.CellSelect
			'proviamo ad andare a capo 
			.DefaultCellStyle.WrapMode = DataGridViewTriState.True
			.ColumnHeadersHeight = 32
			' The row template height applies only to rows added afterwards; rows already in the
			' grid keep their current height.
			.RowTemplate.Height = 22
			.ColumnHeadersDefaultCellStyle.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleCenter
			
			.ExtendLastCol = False
			Dim col As DataGridViewColumn
			
			' Only columns that already exist are made non-sortable, so columns added after this
			' call keep their default sort mode.
			For Each col In .Columns
				col.SortMode = DataGridViewColumnSortMode.NotSortable
			Next col
			.FixedCols = 0
			.FixedRows = 0
			.ScrollTrack = False
		End With
	End Sub
End Class
End Namespace
