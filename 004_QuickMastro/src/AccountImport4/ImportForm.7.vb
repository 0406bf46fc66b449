' Adds an account-code mapping to the table open in the ReportDateColumnArea work area, and runs
' the whole import. TryAddRecord scans that table for the code; if it is absent, it writes the
' code into the first blank record of a fixed 40-record range. RunImport hides the tabs and
' validates paths. It then loads settings and runs loading, account sync, article import and order
' import in order, stopping at the first step that fails.
Imports Apollo.ApolloAPI

Namespace AccountImport4
Partial Friend Class ImportForm
	Inherits System.Windows.Forms.Form
	Private Function TryAddRecord(ByVal ContoImport As String, ByVal ContoArchivio As String) As Boolean
		'aggiunge un nuovo conto se inesistente
		Dim Mystered As Boolean = False
		Dim repar As String
		Dim JR%, jj%
		' Stays True only when no stored code matches, meaning the code may be added.
		Dim Trovato As Boolean = True
		Dim itmY As Object = Space(3)
        ' Pads or cuts the code to exactly 6 characters to match the stored field width, e.g. "AB"
        ' becomes "AB    " and "ABCDEFGH" becomes "ABCDEF".
        ContoImport = Mid(ContoImport & Space(6), 1, 6)
        sx_Select(Data.BatchRunner.ReportDateColumnArea)
        sx_GoTop()
        While Not sx_Eof()
            sx_Select(Data.BatchRunner.ReportDateColumnArea)
            itmY = sx_GetString(Resources2.StringTable.GetString2(135564))
            Dim ItmY1 As String = sx_GetString(Resources2.StringTable.GetString2(135572)).Trim
            ' Only the import side is uppercased; stored codes are compared as read.
            If itmY = UCase(ContoImport) Then
                Trovato = False
                Exit While
            End If
            sx_Skip(1)
        End While
        If Trovato = True Then
            ' Val gives 0 for zero or non-numeric codes, which are placed in records 40 to 79;
            ' other codes go in records 1 to 40.
            If Val(ContoImport) = 0 Then
                jj = 39
            Else
                jj = 0
            End If
            Dim RecNuovoConto As Int16 = 0
            For JR = 1 To 40
                sx_Select(Data.BatchRunner.ReportDateColumnArea)
                sx_Go(jj + JR)
                ' Reaching end of file leaves RecNuovoConto at 0, which is reported as an error
                ' below.
                If sx_Eof() <> 0 Then Exit For
                repar = sx_GetString(Resources2.StringTable.GetString2(135564))
                If Len(Trim(repar)) = 0 Then
                    sx_Select(Data.BatchRunner.ReportDateColumnArea)
                    RecNuovoConto = sx_RecNo()
                    Exit For
                End If
            Next
            If RecNuovoConto = 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(153368), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            Else
                sx_Select(Data.BatchRunner.ReportDateColumnArea)
                ' Reopens the table and closes its indexes, then moves back to the saved record
                ' number before writing.
                sx_Close()
                Data.BatchRunner.OpenReportDateColumnTable(Resources2.StringTable.GetString2(70), True)
                sx_CloseIndexes()
                sx_Go(RecNuovoConto)
                sx_Replace(Resources2.StringTable.GetString2(135564), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(ContoImport)))
                sx_Replace(Resources2.StringTable.GetString2(135572), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(ContoArchivio)))
                sx_Replace(Resources2.StringTable.GetString2(135772), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
                sx_Replace(Resources2.StringTable.GetString2(135780), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
                sx_Replace(Resources2.StringTable.GetString2(135802), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
                ' The function returns True only after this commit.
                sx_Commit()
                Mystered = True
            End If
        End If
        TryAddRecord = Mystered
    End Function
	
	
	Public Sub RunImport()
		Dim BB As Boolean
		Dim impTXT As Boolean
		Dim impXML As Boolean
		TabControlImporta.Visible = False
		BB = ValidateFilePaths()
		If BB = True Then
			LoadRegistrySettings()
			frameBarradistato.Visible = True
			' If loading fails, none of the later steps run and only the status frame is hidden.
			If LoadOrdersFromJson() = True Then
				impXML = SynchronizeAccounts()
				If impXML = False Then
					frameBarradistato.Visible = False
					TabControlImporta.Visible = True
					Exit Sub
				Else
					impTXT = ImportArticles()
					If impTXT = False Then
						frameBarradistato.Visible = False
						TabControlImporta.Visible = True
						Exit Sub
					Else
						ImportOrders()
					End If
				End If
			End If
			frameBarradistato.Visible = False
		Else
			QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(129500), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
        End If
        ' Reached after the load step succeeds or fails, and after path validation fails.
        TabControlImporta.Visible = True
	End Sub
End Class
End Namespace
