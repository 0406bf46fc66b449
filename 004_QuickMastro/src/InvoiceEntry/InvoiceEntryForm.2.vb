Imports System.Management
Imports Microsoft.VisualBasic.Compatibility

Imports GemBox.Spreadsheet

Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel.Tables
Imports System.Drawing.Printing
Imports Newtonsoft.Json
Imports GemBox
Imports AmountTools
Imports ControlTheming
Imports Data
Imports SessionState
Namespace InvoiceEntry
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form
	Public IsLocked As Boolean = False
	Dim IsReady As Boolean = True
    Dim CustomerCode As String = ""

	Private RowBuffer(100) As String 'Variabile che mantiene in memoria lo stato del valore della descrizione del deposito, associata al codice di Archivi.
	Private IsLoading2 As Boolean = False 'mantiene lo stato di avvenuta elaborazione
	Private StatusMessage As String = ""
	Private _readOnlyMode As Boolean = False
	Private IsPrinting As Boolean = False
    Private AttachmentNames(100) As String
    Private RatePeriods(3) As String
    Private SearchText As String = ""

	Private RateCount As Integer = 2 ' Numero che rappresenta le cifre mensili di riferimento. Default 02, ovvero lunghezza in caratteri di JA02
	Private PeriodLength As Integer = 6 ' Numero che rappresenta la lunghezza della stringa mensile che identifica il periodo IVA. Default 06, ovveri lunghezza stringa JA

	Private IsImporting As Boolean = False
	Public HasErrors As Boolean = False
	Public IsVatIncluded As Boolean = False
	Private DescriptionText As String = ""
	Private SecondaryText As String = ""

	Public IsReadOnly As Boolean = False
	Private TotalText As String = ""
	Private NumberText As String = ""
	Private NoteText As String = ""
	Sub New(ByVal docType As String)
		' Chiamata richiesta da Progettazione Windows Form.
		InitializeComponent()
		AppHelpers.StyleStatusBar(StatusBar1)

		'--------------------------------------------------------------------------
		Me.DefaultDocType = docType

		'--------------------------------------------------------------------------

		If Trim(Me.DefaultDocType) = "JA02" And Len(Trim(Me.DefaultDocType)) = 4 Then
			RateCount = 2
			PeriodLength = 6
		End If
		If Trim(Me.DefaultDocType) = "JAM02" And Len(Trim(Me.DefaultDocType)) = 5 Then
			RateCount = 3
			PeriodLength = 7
		End If
		' Any document type other than these four keeps the defaults of 2 and 6. Each longer type
		' code adds one to both values, e.g. JAT02 gives 4 and 8.
		If Trim(Me.DefaultDocType) = "JAT02" And Len(Trim(Me.DefaultDocType)) = 5 Then
			RateCount = 4
			PeriodLength = 8
		End If
		If Trim(Me.DefaultDocType) = "JAQ02" And Len(Trim(Me.DefaultDocType)) = 5 Then
			RateCount = 5
			PeriodLength = 9 '(la Q fa Q - Q - 02 quidni 9 carattere)
		End If

		IsLoading = True
		InitializeGrids()

		Call AppUtilities.AutoForeColorControls(Me, System.Drawing.Color.White, Nothing)

		'-----------------------------------IMPOSTAZIONI CLIENTE
		If BatchRunner.OpenReportAmountColumnTable("", True) Then
			' The defaults are read only when OpenReportAmountColumnTable succeeds. Otherwise the config
			' values stay Nothing and CustomerCode stays empty.
			Apollo.ApolloAPI.sx_Go(1)

			ConfigValue1 = Apollo.ApolloAPI.sx_GetString("CntDefaultArticolo") 'se ad esempio è 410 ... serve per capire se cercare articolo nella tabella di NC o DB
			ConfigValue2 = Apollo.ApolloAPI.sx_GetString("CntConfigCommessa") 'A 1 il campo commessa è visibile

			ConfigValue3 = Apollo.ApolloAPI.sx_GetString("MSC")
			ConfigValue4 = Apollo.ApolloAPI.sx_GetString("MastroCrediti")
			CustomerCode = Apollo.ApolloAPI.sx_GetString("IvaVenPart")

			ConfigValue6 = Apollo.ApolloAPI.sx_GetString("CodBollo")

			ConfigValue7 = Apollo.ApolloAPI.sx_GetString("ClienteIstituzionale") 'mcfatele cod real cliete istituziuonale
			Apollo.ApolloAPI.sx_Close()
		End If
	End Sub
''' <summary>
''' Cancelling CellBeginEdit keeps this grid read-only to the user.
''' </summary>
Private Sub BlockCellEditing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexFV.CellBeginEdit
	e.Cancel = True
End Sub
Private Sub BlockCellSelection(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexGC.CellBeginEdit
	e.Cancel = True
End Sub
	Private Sub OnFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

	End Sub
	'------------------------------------------------------------------------
	' PROCEDURA : Aggiorna2001
	' DATA      : 30-06-03
	'------------------------------------------------------------------------
	Sub RefreshProgress()
        ' The refresh is skipped while IsLoading2, an import or read-only mode is active, so the
        ' shown fields are not cleared.
        If Not (IsLoading2 = True Or IsImporting = True Or _readOnlyMode = True) Then

			Call ClearForm()
			StatusMessage = ""
			Call PrepareRegistration()

			Me.ProgressLabel0.Text = CurrentNumber ' codice del mese selezionato
			' The next two month labels come from CurrentNumber, e.g. "05" gives 6 and 7 formatted
			' with MonthFormat. Val returns 0 for non-numeric text, giving 1 and 2.
			Me.ProgressLabel1.Text = (Val(CurrentNumber) + 1).ToString(AppState.MonthFormat)
			Me.ProgressLabel2.Text = (Val(CurrentNumber) + 2).ToString(AppState.MonthFormat)

			Me.lblProtIVA_0.Text = ProtIvaText0
			Me.lblProtIVA_1.Text = ProtIvaText1

			Call ResetFormFields() ' setta gli IVA committenti

			IsProgressPending = False
		End If

		' IsLoading is cleared even when the refresh above was skipped, which ends the loading
		' state set in the constructor.
		IsLoading = False
	End Sub
	'------------------------------------------------------------------------
	' PROCEDURA : Nuovo
	' DATA      : 30-06-03
	'------------------------------------------------------------------------
	Sub ClearForm()
        Me.lblPeriodoIVA.Text = AppState.DisplayFooterText & " " & AppState.PeriodSuffixText
        AttachmentName = ""
        AttachmentPath = ""
		cmdEraseAllegato.Visible = False
		cmdShowAllegato.Visible = False
		lblPartitaIVA.Text = ""
		txtCodCliente.Text = ""
		txtDeskCliente.Text = ""
		mskNumFT.Text = ""
		mskConto.Text = ""
		mskDeskConto.Text = ""

		txtTotMaskFV.Text = ""
		mskTotFattura.Text = ""

		txtAnnoFatRif.Text = ""

		btnTotaleDinamico.Text = ""

		' The description is padded with 40 trailing spaces.
		mskDeskOp.Text = "PROFORMA SPESE" & Space(40)

		' The grids are rebuilt before the loop below, so every FlexRatei row then gets the
		' registration date in column 3 and the currency symbol in column 4.
		Call InitializeGrids()
		Call ReadSelectionAndClose()

		Me.ProgressLabel0.Text = CurrentNumber ' codice del mese selezionato
		' This overwrites the blank set above with the customer code loaded in the constructor,
		' which is empty if that load did not run.
		Me.txtCodCliente.Text = CustomerCode ' codice cliente istituzionale
		For I As Integer = 0 To FlexRatei.RowCount - 1
			FlexRatei.TextMatrix(I, 3) = mskDataReg.Text
			FlexRatei.TextMatrix(I, 4) = AppState.CurrencySymbol
		Next

		chkRatei.Checked = False

	End Sub

End Class
End Namespace
