' Provides a stock-movement browser in which the user filters movements by article code and by
' checkboxes for loads, unloads and header rows. The grid is laid out once at load, then
' RefreshGrid builds a filter expression, runs it through ApolloAPI, and reads the result cursor
' into grid rows until end of file. Other buttons call into AmountReconciliation to recompute
' aggregates or delete movements by code, and open the product-entry form before reloading.
' Entering an article code triggers a price-list lookup, which may show a search dialog and writes
' the chosen code and description back into the text boxes.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports MigraDoc
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel
Imports System.Security
Imports System.Security.Permissions
Imports Apollo
Imports QuickMastro

Namespace WarehouseStockMovements
Partial Friend Class StockMovementsForm
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' LookupArticle presets Description2 to this null character, so if it is still present after
	''' UpdateGroupFilter the search dialog is needed.
	''' </summary>
	Private Const szSuonoNo As String = vbNullChar
	Public Sub New()
		MyBase.New()
      'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call.
		With Me
         ' The form is sized from the main screen minus fixed margins, and the width is capped at
         ' 1400; for example, a 1920-wide screen gives 1880 and is capped to 1400, while a
         ' 1366-wide screen gives 1326.
         .Height = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
         .Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width - 40
			If .Width > 1400 Then .Width = 1400
		End With
      Dim FormArea As System.Drawing.Rectangle
      FormArea = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
	End Sub
   Private Sub cmdCleanPack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
Handles cmdCleanPack.Click
      Dim VecchioCod As Object
      Dim NewCod As Object


      ' The suggested code joins the digits with ClientNote, takes the numeric value, subtracts 3
      ' and formats the result to six digits.
      VecchioCod = (Val("6636" & SessionState.AppState.ClientNote) - 3).ToString("000000")

      NewCod = Trim(InputBox("ATTENZIONE!!! RIMUOVI MATRICOLA", vbOKCancel + vbExclamation, VecchioCod))

      ' Input is normalised to seven digits, so "42" becomes "0000042". Cancel or non-numeric text
      ' gives Val 0 and therefore "0000000", and the confirmation below is still shown.
      NewCod = Val(NewCod).ToString("0000000")

      Dim N As Object

      If MsgBox("SE DOVESSI SBAGLIARE VECCHIO MOVIMENTO," & vbCrLf & "HAI DIGITATO: " & NewCod & vbCrLf & "Vuoi procedere?", vbQuestion + vbYesNo) = vbYes Then
         ' N holds the count returned by the delete routine and is shown to the user. Nothing is
         ' deleted unless the user answers Yes.
         N = AmountReconciliation.DistinctValueReports.DeleteMatchingRecords(NewCod)
         MsgBox("Eliminati dalla procedura " & Str(N) & " movimenti di carico/scarico", vbInformation)
      End If
   End Sub
   Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
Handles cmdExit.Click
      Me.Close()
   End Sub
   Private Sub cmdFiltro_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
Handles cmdFiltro.Click
      RefreshGrid()
   End Sub
   Private Sub cmdGeneraMatricola_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
Handles cmdGeneraMatricola.Click
      ' The current article code is passed as the starting code. The grid is reloaded only after
      ' the modal dialog closes, so it reflects any movements created there.
      Dim Form As New CodeEntry.ProductEntryForm
      Form._initialCode = txtCodArticolo.Text
      Form.ShowDialog()

      'Chiamata alla query automatica
      RefreshGrid()

   End Sub
   Private Sub cmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
    Handles cmdPrint.Click
      ' The print output path is built from the session's padded prefix, a fixed temp subfolder
      ' and ImportNote.
      CsvSupport.ExcelExport.PrintGridWithoutBackground(FlexConti, True, Nothing, Me.Text, Nothing, Nothing, SessionState.AppState.PaddedSpacer & "APOLLO_temp\Stampe" & SessionState.AppState.ImportNote, Nothing, False)
   End Sub
   Private Sub cmdRicalcola_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
Handles cmdRicalcola.Click
      ' The form is disabled for the duration of the aggregation so the user cannot trigger other
      ' actions while it runs.
      Me.Enabled = False
      AmountReconciliation.DistinctValueReports.AggregateAmountsByKey()
      Me.Enabled = True
      MsgBox("Procedura eseguita!", vbInformation)
   End Sub
   Private Sub StockMovementsForm_Load(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) _
   Handles MyBase.Load
      Dim NFontSize As Integer

      With FlexConti
         NFontSize = 9
         ' Fonts are set before Clear and the column setup, and header fonts are one point smaller
         ' than cell fonts.
         .SetGridStyle = 7

         .ColumnHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", NFontSize - 1)
         .RowHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", NFontSize - 1)
         .DefaultCellStyle.Font = New Font("Microsoft Sans Serif", NFontSize)

         .ColumnCount = 11
         .FixedRows = 1
         .Font = New Font("Microsoft Sans Serif", NFontSize, FontStyle.Regular)
         .Clear()
         .ClearMergeCells()
         .RowCount = 0
         .FixedRows = 1
         .FixedCols = 0
         .Cols = 11
         .ColWidth(0) = 60
         .ColWidth(1) = 240
         .ColWidth(2) = 140
         .ColWidth(3) = 60
         .ColWidth(4) = 70
         .ColWidth(5) = 70
         .ColWidth(6) = 80
         .ColWidth(7) = 140
         .ColWidth(8) = 50
         .ColWidth(9) = 140
         .ColWidth(10) = 140

         .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft

         ' Column 0 is a hidden Boolean column and never receives visible data.
         .ColDataType(0) = GetType(Boolean)

         .HeaderTextValue(0, "Ordina")
         .HeaderTextValue(1, "Articolo")
         .HeaderTextValue(2, "Tipo moviemento")
         .HeaderTextValue(3, "Anno")
         .HeaderTextValue(4, "Mese")
         .HeaderTextValue(5, "Giorno")
         .HeaderTextValue(6, "Num. Movimento")
         .HeaderTextValue(7, "Causale")
         .HeaderTextValue(8, "Matricola")
         .HeaderTextValue(9, "Carico")
         .HeaderTextValue(10, "Scarico")

         .ColHidden(0) = True

         .AllowUserToOrderColumns = False
         .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
         .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
         .ReadOnly = False
         .MultiSelect = False
         .SelectionMode = DataGridViewSelectionMode.FullRowSelect
         .DefaultCellStyle.WrapMode = DataGridViewTriState.True
         .ColumnHeadersHeight = 32
         .RowTemplate.Height = 24
         .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
         .ExtendLastCol = False
         ' Cells change only from code, and each column is set to NotSortable, so the only row
         ' order is the one Sort_Manuale applies in RefreshGrid.
         .EditMode = DataGridViewEditMode.EditProgrammatically
         For Each my_col As DataGridViewColumn In .Columns
            my_col.SortMode = DataGridViewColumnSortMode.NotSortable
         Next

      End With

   End Sub
   Public Sub RefreshGrid()

      With FlexConti
         Dim C_Articolo As String
         Dim Filtro As String
         Dim Filtro_Carico As String
         Dim Filtro_Scarico As String
         Dim Filtro_VisHeader As String
         Dim Filtro_Doc As String
         Dim RecCount As Integer
         Dim QueryResult As String


         Dim Disp As String
         Dim TipoDoc As String
         Dim NumDoc As String
         Dim CodAge As String
         Dim Data As String
         Dim CodCli As String
         Dim Descrizione As String
         Dim Riferimento As String
         Dim DataRif As String
         Dim Lotto As String
         Dim Quantita As Decimal
         Dim Giacenza As Decimal


         C_Articolo = Trim(txtCodArticolo.Text)
         ' The table is opened before filtering, and sx_Close at the end of the method closes it
         ' again whether or not a query ran.
         Global.Data.BatchRunner.OpenNextNumeroLockFileTable("", True)
         Filtro = ""
         Filtro_Carico = ""
         Filtro_Scarico = ""
         Filtro_VisHeader = ""

         If C_Articolo <> "" Then
            ' The article clause ends with a trailing "AND " because it is meant to be joined with
            ' the document clause below.
            Filtro = "Cod_Art='" & C_Articolo & "' AND "
         End If

         If chkCarico.CheckState = System.Windows.Forms.CheckState.Checked Then
            Filtro_Carico = "Carico>0"
         End If

         If chkScarico.CheckState = System.Windows.Forms.CheckState.Checked Then
            Filtro_Scarico = "Scarico>0"
         End If

         If chkHeader.CheckState = System.Windows.Forms.CheckState.Checked Then
            Filtro_VisHeader = "VIS_HEADER>0"
         End If

         'SE C'è IL FILTRO CARICO  e quello scarico
         Filtro_Doc = ""

         ' The checkbox clauses are OR-combined inside one pair of parentheses. For example, with
         ' Carico and Header ticked, Filtro_Doc becomes "(Carico>0 OR VIS_HEADER>0)".
         If Filtro_Carico <> "" Then
            Filtro_Doc = "(" & Filtro_Carico
         End If
         If Filtro_Doc <> "" And Filtro_Scarico <> "" Then
            Filtro_Doc = Filtro_Doc & " OR " & Filtro_Scarico
         Else
            If Filtro_Scarico <> "" Then Filtro_Doc = "(" & Filtro_Scarico
         End If

         'Vis_Header
         If Filtro_Doc <> "" And Filtro_VisHeader <> "" Then
            Filtro_Doc = Filtro_Doc & " OR " & Filtro_VisHeader
         Else
            If Filtro_VisHeader <> "" Then Filtro_Doc = "(" & Filtro_VisHeader
         End If
         If Filtro_Doc <> "" Then
            Filtro_Doc = Filtro_Doc & ")"
         End If

         ' If no checkbox is ticked, Filtro_Doc is empty, so Filtro ends up empty regardless of
         ' the article code. In that case no query runs and the grid is simply emptied.
         If Filtro <> "" And Filtro_Doc <> "" Then
            Filtro = Filtro & " AND " & Filtro_Doc
         Else
            Filtro = Filtro_Doc
         End If

         RecCount = 0
         If Filtro <> "" Then
            ApolloAPI.sx_SetFilter(Filtro)
            QueryResult = ApolloAPI.sx_Query(Filtro)
            RecCount = ApolloAPI.sx_QueryRecCount()
         End If

         .RowCount = 0
         If (RecCount > 0) Then
            ' RecCount is checked first, and the cursor is then walked one record at a time with
            ' sx_Skip(1) until sx_Eof.
            Do Until (ApolloAPI.sx_Eof())
               Disp = ApolloAPI.sx_GetString("Tipo").Trim()
               TipoDoc = ApolloAPI.sx_GetString("Cod_Tipodoc").Trim()
               NumDoc = ApolloAPI.sx_GetString("Numdoc").Trim()
               CodAge = ApolloAPI.sx_GetString("Cod_Sog").Trim()
               Data = ApolloAPI.sx_GetString("Data").Trim()
               CodCli = ApolloAPI.sx_GetString("Cod_Cli").Trim()
               Descrizione = ApolloAPI.sx_GetString("Descrizione").Trim()
               Riferimento = ApolloAPI.sx_GetString("Riferimento").Trim()
               DataRif = ApolloAPI.sx_GetString("DataRif").Trim()
               Lotto = ApolloAPI.sx_GetString("Lotto").Trim()
               Quantita = ApolloAPI.sx_GetDouble("Carico")
               Giacenza = ApolloAPI.sx_GetDouble("Scarico")


               ' Fields fill the grid columns left to right in the order they are joined with
               ' tabs. Str puts a leading space before non-negative numbers, so 5 becomes " 5".
               .AddItem("" & Disp & vbTab & TipoDoc & vbTab & Descrizione & vbTab & Lotto & vbTab & DataRif & vbTab & Riferimento & vbTab & Str(Quantita) & vbTab & CodAge & vbTab & NumDoc & vbTab & Str(Giacenza))

               ApolloAPI.sx_Skip(1)
            Loop
         End If
         ApolloAPI.sx_Close()

         ' Rows are sorted ascending on column 1 only when at least one row was loaded.
         If .RowCount > 0 Then .Sort_Manuale(New Integer() {1}, System.ComponentModel.ListSortDirection.Ascending, 0)

      End With
      FlexConti.Visible = True

   End Sub
   Private Sub LookupArticle()
      Dim NewCodProj As String
      Dim Numver As Integer


      NewCodProj = Trim(txtCodArticolo.Text)
      Dim ArticleSearchForm As New App.PriceLists.PriceListForm
      With ArticleSearchForm
         ' The code is right-padded or cut to 13 characters; for example, "AB" becomes "AB"
         ' followed by 11 spaces.
         .AccountCode = Mid(Trim(NewCodProj) & Space(13), 1, 13)
         .Description2 = szSuonoNo
         .AllSelected = False
         .UpdateGroupFilter()
         ' The dialog opens only when UpdateGroupFilter left the sentinel in place; in that case
         ' it starts from the unpadded code.
         If .Description2 = szSuonoNo Then
            .AccountCode = NewCodProj
            .ShowDialog()
         End If
         ' Whatever AccountCode holds after the lookup, whether found, chosen in the dialog or
         ' left as the input, is padded back to 13 characters. Description2 is copied as is.
         txtCodArticolo.Text = Mid(Trim(.AccountCode) & Space(13), 1, 13) 'se non c'è il codice passo quello in input
         txtDeskArticolo.Text = .Description2
         Numver = .ResultCode
      End With
      ArticleSearchForm.Close()

   End Sub
   Private Sub txtCodArticolo_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCodArticolo.Validating
      ' The Cancel flag is read and written back unchanged, so validation never keeps focus in the
      ' field; it only runs the lookup when the text is not blank.
      Dim Cancel As Boolean = eventArgs.Cancel
      'NON CONTROLLO NULLA SE NON SCRIVO NULLA E QUINDI CAMPO NON VALORIZZATO
      If Trim(txtCodArticolo.Text) <> "" Then LookupArticle()
      eventArgs.Cancel = Cancel
   End Sub
End Class
End Namespace
