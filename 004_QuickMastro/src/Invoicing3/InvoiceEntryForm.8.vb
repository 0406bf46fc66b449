' LoadInvoice prepares the invoice entry form. It disables the totals frame, loads the rows, and
' sets the quantity label and the EAN search checkbox. It then configures and sizes the grid,
' resets the fields, and finally settles the invoice number and reads the document's amount text
' and date. Each table read follows the same order: open the table, position the record, read the
' value, then close it.
Imports VB = Microsoft.VisualBasic
Imports System.Management
Imports RestSharp
Imports Newtonsoft.Json
Imports System.Windows.Forms
Imports DGVPrinterHelper
Imports Printing
Imports System.ComponentModel.Design
Imports CommonDialog

Imports GemBox.Spreadsheet
Imports GemBox.Email
Imports It.Valravik.Utilitys.LibreriaClass
Imports System.Web.Services.Description
Imports DocumentoCommerciale
Imports Microsoft.Web.WebView2.WinForms
Imports Microsoft.Web.WebView2.Core
Imports System.Transactions
Imports System.Windows.Interop.InputLanguageSource
Imports System.Security.Cryptography
Imports OpenHtmlToPdf


Namespace Invoicing3
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form


	Public Sub LoadInvoice()

		AmountTools.AppHelpers.SetControlsEnabled(frameTotFattura, False)


		LoadInvoiceRows()

		If SessionState.AppState.BatchNote = Resources2.StringTable.GetString2(30576) Then
			QuantityLabel.Text = Resources2.StringTable.GetString2(93750)
		Else
			QuantityLabel.Text = Resources2.StringTable.GetString2(93780)
		End If
		Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
		Dim documentTypeValue As Integer
		documentTypeValue = Me._documentType
		' Val turns the integer into a Double, and CInt turns it back, so the record is selected
		' by the document-type number.
		Apollo.ApolloAPI.sx_Go(CInt(VB.Val(documentTypeValue)))
		If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(47106)) = Resources2.StringTable.GetString2(16796) Then
			chkRicercaEan.Checked = True
		Else
			chkRicercaEan.Checked = False
		End If
		Apollo.ApolloAPI.sx_Close()

		_dataLoaded = True
		ConfigureGrid()

		SizeAndCenterForm()

		ResetFields()

		Data.BatchRunner.OpenReportAmountColumnTable("", True)
		Apollo.ApolloAPI.sx_Go(1)
		Me._documentCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93816))
		Apollo.ApolloAPI.sx_Close()

		' Val returns 0 for an empty or non-numeric number, such as "" or "abc", so those cases
		' also take the number from the last record.
		If VB.Val(Me.InvoiceNumber) = 0 Then
			Data.BatchRunner.OpenReportNameColumnTable(Resources2.StringTable.GetString2(70), True)
			Apollo.ApolloAPI.sx_GoBottom()
			Dim lastNumber As String
			lastNumber = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616)))
			Apollo.ApolloAPI.sx_Close()
			' Val ignores trailing blanks, so "12 " becomes 12 before formatting.
			Me.InvoiceNumber = VB.Val(lastNumber).ToString(Resources2.StringTable.GetString2(894))

			Me.InvoiceNumberBox.Text = Me.InvoiceNumber


			' If the number is still zero, the method returns early, leaving DocumentStatus, the
			' date and the option button untouched.
			If VB.Val(Me.InvoiceNumber) = 0 Then
				Exit Sub
			End If
		End If
		Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
		Dim totalText As String
		Dim totalAmount As Decimal
		Apollo.ApolloAPI.sx_Go(Me._documentType)
		totalText = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(60770)).Trim
		' Val always reads a period as the decimal separator, so "12.50" gives 12.5 whatever the
		' culture.
		totalAmount = VB.Val(totalText)
		Me.txtDataDoc.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29676))
		Apollo.ApolloAPI.sx_Close()

		SessionState.AppState.DocumentStatus = 2

		Me.InvoiceNumberBox.Text = Me.InvoiceNumber
		optFattura.Checked = True

	End Sub

End Class
End Namespace
