' Buttons and the Escape key close the form after setting ExitCode. Confirming saves company data,
' copies the employee, compensation and auditor text boxes into properties, joins the two legal
' representative fields, and copies the leasing grid into TableData.
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports UC_FLEXGRID
Namespace CompanyInfo
Partial Friend Class CompanyInfoForm
	Inherits System.Windows.Forms.Form

	'USCITA DAL FORM
	'27 ESCAPE
	'0 IMPOSTAZIONI ACQUISITE

	Private Sub ConfirmClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
		
		Dim col, row, destRow As Integer

		SaveCompanyData()

		Me.ExitCode = 0

        'MATERIALI SU DIPENDENTI
        Directors = txtDirigenti.Text
        Executives = txtQuadri.Text
        Employees = txtImpiegati.Text
        ValueText05 = txtOperai.Text
        OtherEmployees = txtAltridipendenti.Text
        TotalEmployees = txtTotDipendenti.Text
        AdminCompensation = txtCompensoAmm.Text
        AuditorsCompensation = txtCompensoSindaci.Text
        TotalCompensation = txtTotaleCompensi.Text

		AuditorCompensation = txtCompensoRevisore.Text
		OtherServicesCompensation = txtCompensoAltriServ.Text
		ConsultingServices = txtServiziConsulenza.Text
		OtherServices = txtAltriServiziDiversi.Text
		TotalAuditors = txtTotaleRevisori.Text

		' Both names are joined with string table entry 480 and the result trimmed, so the text on
		' either side of the join has no stray spaces.
		Me.LegalRepresentatives = Trim(txtRappLegale1.Text & Resources2.StringTable.GetString2(480) & Trim(txtRappLegale2.Text))

		'CARICAMENTO IN FLEX
		With FlexLeasing
			destRow = 0
			For row = 0 To .RowCount - 1
				' destRow is incremented before the write, so grid row 0 lands in TableData row 1.
				' A 3-row grid fills rows 1 to 3 and leaves row 0 untouched.
				destRow = destRow + 1
				For col = 0 To .Cols - 1
					Me.TableData(destRow, col) = .TextMatrix(row, col)
				Next col
			Next row
		End With

		' ExitCode is already 0 here, so the caller can tell confirmation from cancel after Close.
		Me.Close()

	End Sub

	Private Sub CancelClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
		ExitCode = 27
		Me.Close()
	End Sub

	Private Sub NoOpClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPrint.Click
	End Sub

	Private Sub FormKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
		If e.KeyCode = Keys.Escape Then
			Me.ExitCode = 27
			Me.Close()
		End If
	End Sub

End Class
End Namespace
