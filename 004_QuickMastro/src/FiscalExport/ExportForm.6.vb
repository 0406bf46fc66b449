' Fills the export form from two data sources read through the Apollo API. The first source gives
' the leading code at row CurrentStep. The second gives the owner's fiscal code and VAT number
' from row 1 and a document number from row 2. Each source is opened, positioned with sx_Go, read
' with sx_GetString and closed with sx_Close, in that order. One of the values read chooses
' between the medico and farmacia options, and the owner fields are then written to their text
' boxes before UpdateOwnerCodeState runs.
Namespace FiscalExport
Partial Friend Class ExportForm
	Inherits System.Windows.Forms.Form
#Region " Completezza "
	
	''' <summary>
	''' Reads the two sources one after the other, closing the first before running the second, so
	''' each set of reads happens between its own open and close.
	''' </summary>
	Private Sub LoadFormData()
		Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
      Apollo.ApolloAPI.sx_Go(CurrentStep)
      LeadingCode = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77974)))
      Apollo.ApolloAPI.sx_Close()
      ' An empty leading code stays empty; otherwise the trimmed code gets a fixed string-table
      ' prefix, so the prefix never appears on its own.
      If LeadingCode <> "" Then LeadingCode = Resources2.StringTable.GetString2(666) & Trim(LeadingCode)
		Data.BatchRunner.RunUnorderedBatch("", True)
      Apollo.ApolloAPI.sx_Go(1)
      Dim cap As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79050)).Trim
      ' The fiscal code is uppercased and passed through StripControlChars before being stored, so
      ' the text box shows the normalized form rather than the raw field.
      FiscalCode = NormalizeFiscalCode(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104080)).Trim())
      Dim CodProp As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(174250)).Trim
      VatNumber = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104088)).Trim
      Dim IdMoneConv = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104096)).Trim
      Dim Cittad = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94020)).Trim
      Dim IndirProp = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104104)).Trim
      Dim TelProp = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104112)).Trim
      Dim FaxProp = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104120)).Trim
      Dim MailProp = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104130)).Trim
      Dim HTTPProp = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104140)).Trim
      Dim CodFisRappLeg = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(154096)).Trim
      Dim ddc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127638)).Trim
      Dim tdc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251364)).Trim
      Dim dis = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(174328)).Trim
      Dim dsc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(174336)).Trim
      Dim dee = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(174346)).Trim
      Dim dce = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(174356)).Trim
      Dim ReaProc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(174268)).Trim
      Dim PIVARappLeg = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251374)).Trim
      Dim CognRappLeg = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251384)).Trim
      Dim NomRappLeg = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251402)).Trim
      Dim INDRappLeg = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251426)).Trim
      Dim NCRappLeg = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251450)).Trim
      Dim CittRappLeg = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251470)).Trim
      Dim CAPRappLeg = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251492)).Trim
      Dim PrRappLeg = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251516)).Trim
      Apollo.ApolloAPI.sx_Go(2)
		Dim N_Doc As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251538)).Trim
		N_Doc = AmountTools.AppHelpers.NormalizeNumericText(N_Doc)
      Apollo.ApolloAPI.sx_Close()
      ' Only the two listed values of tdc select optMedico; any other value, including an empty
      ' one, selects optFarmacia.
      If tdc = Resources2.StringTable.GetString2(44972) Or tdc = Resources2.StringTable.GetString2(45960) Then
			Dim p1 As String = ""
			Dim p2 As String = ""
         ' InStr is 1-based and returns 0 when the separator is absent, in which case the whole of
         ' cap goes to p2 and p1 stays empty.
         Dim n As Integer = InStr(1, cap, Resources2.StringTable.GetString2(480))
			If n > 0 Then
				p2 = Trim(Mid(cap, 1, n))
				p1 = Trim(Mid(cap, n, Len(cap)))
			Else
				p2 = cap
			End If
			optMedico.Checked = True
		Else
			optFarmacia.Checked = True
		End If
		txtCodFiscProp.Text = FiscalCode
		txtPIVAProp.Text = VatNumber
		
		' Runs after both text boxes are filled, so it sees the values just loaded.
		UpdateOwnerCodeState()

   End Sub
	
	
	''' <summary>
	''' Uppercases before calling StripControlChars, so for example "ab1" reaches it as "AB1".
	''' </summary>
	Private Function NormalizeFiscalCode(ByVal text As String) As String
		NormalizeFiscalCode = StripControlChars(UCase(text))
	End Function
	
#End Region
End Class
End Namespace
