' Shows progress on the shared progress form, and looks up a code in the report date column area.
' UpdateProgress sets the bar and its percentage label. TrovaDigital scans that area from top to
' end, returns the description of the matching record and passes its ABI back through CodFisc.
Imports Apollo.ApolloAPI
Imports Data

Namespace ApolloGridReports
Partial Module AllocationReport


    Public Sub UpdateProgress(intValore As Int16)


        My.Forms.ProgressForm.labeltop.Text = "Attendere elaborazione in corso..."
        My.Forms.ProgressForm.Text = "Attendere elaborazione in corso..."
        My.Forms.ProgressForm.ProgressBar.Value = intValore
        ' The percentage is truncated, and Str puts a leading space before positive numbers: for
        ' example, 37 of a maximum of 150 gives 24.66, shown as " 24%".
        My.Forms.ProgressForm.labelfondo.Text = Str(Int((My.Forms.ProgressForm.ProgressBar.Value / My.Forms.ProgressForm.ProgressBar.Maximum) * 100)) + "%"
        My.Forms.ProgressForm.Show()
        My.Forms.ProgressForm.Refresh()
    End Sub


    Public Function TrovaDigital(tempcodice As String, ByRef CodFisc As String) As String

        Dim CodiceAux As String
        Dim cDescr As String
        Dim cDescr2 As String
        Dim cCAP As String
        Dim cCITTA As String
        Dim cPART As String
        Dim cINDIR As String
        Dim cTEL As String
        Dim cIdent As String
        Dim cSpot As String
        Dim cModPag As String
        Dim cBanca As String
        Dim cCAB As String
        Dim cIban As String
        Dim nscod As String
        Dim digpref As String = ""


        ' A code that starts with "04" and has a nonzero numeric value in positions 3 to 5 loses
        ' its prefix: "04123" becomes "123", while "04ABC" stays unchanged. The padding gives
        ' short codes a third to fifth character to read.
        If (Mid(tempcodice, 1, 2) = "04" And Val(Mid(tempcodice + Space(5), 3, 3)) > 0) Then tempcodice = Trim(Mid(tempcodice, 3))


        sx_Select(BatchRunner.ReportDateColumnArea)
        nscod = Space(3)
        sx_GoTop()

        ' There is no early exit, so the last matching record decides the result.
        Do While sx_Eof() = 0

            nscod = sx_GetString("NSCOD").Trim
            CodiceAux = sx_GetString("CFCOD").Trim
            cDescr = sx_GetString("DSCOD").Trim
            cDescr2 = sx_GetString("IESEC")
            cCAP = sx_GetString("REC")
            cCITTA = sx_GetString("LSC")
            cPART = sx_GetString("PTI")
            cINDIR = sx_GetString("DIZ")
            cTEL = sx_GetString("TCP")
            cIdent = sx_GetString("CATCM")
            cSpot = sx_GetString("INT")
            cModPag = sx_GetString("AFIC13")
            cBanca = sx_GetString("CDBAN")
            ' Set on a matching record, so CodFisc ends with the ABI of the last match, and stays
            ' unchanged when no record matches.
            If nscod <> "" And tempcodice = nscod Then CodFisc = sx_GetString("ABI")
            cCAB = sx_GetString("CAB").Trim
            cIban = sx_GetString("FGCM9A").Trim
            ' digpref stays empty when no record matches.
            If nscod <> "" And tempcodice = nscod Then digpref = cDescr
            sx_Skip(1)
        Loop
        sx_Select(BatchRunner.ReportDateColumnArea)

        Return digpref
    End Function


End Module
End Namespace
