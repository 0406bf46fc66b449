' Checks, through the VAT rate form's private counting method, that a VAT code used once across
' the movement files is counted once. The test points nine movement-file paths of the shared
' session state at temporary tables, gives the first two one record each and leaves the rest
' empty. Afterwards it restores every writable string field of that state and deletes the folder,
' so other tests in the collection find the state unchanged.
Imports System.IO
Imports Apollo.ApolloAPI
Imports Resources2.StringTable
Imports SessionState

' The VAT code table's use check, run through the program's own code.
<Collection("AppState")>
Public Class VatCodeUseCheckTests

    Public Sub New()
        ' Italian culture makes date texts such as 31/12/2024 read day first.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
    End Sub

    ' Deleting a VAT code (VatRateForm cmdDelete) first counts its uses in the nine movement files
    ' (CountMatchingRecords): a use in the first record of the second file counts, whatever the
    ' first file holds.
    <Fact>
    Public Sub VatCodeUseIsCountedInTheFirstRecordOfEveryFile()
        Dim d As String = Path.Combine(Path.GetTempPath(), "i37c" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        ' Snapshot of every writable static string field of AppState, put back in the Finally
        ' block.
        Dim saved = GetType(AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()
        AppState.CurrencyCode = "01/01/2024" : AppState.CurrencySymbol = "31/12/2024" : AppState.ReportNotesText = Path.Combine(d, "NT")
        AppState.ReportSequenceColumn = Path.Combine(d, "F16") : AppState.ReportIdColumn = Path.Combine(d, "F17")
        AppState.ReportNoteColumn = Path.Combine(d, "F18") : AppState.ReportTypeColumn = Path.Combine(d, "F19")
        AppState.ReportCategoryColumn = Path.Combine(d, "F20") : AppState.ReportBranchColumn = Path.Combine(d, "F21")
        AppState.ReportSectionColumn = Path.Combine(d, "F22") : AppState.ReportRegionColumn = Path.Combine(d, "F23")
        AppState.ReportOwnerColumn = Path.Combine(d, "F24")
        ' F16 gets one record with code 10 and F17 one with code 22; F18 to F24 stay empty, so the
        ' only match for 22 is F17's first record.
        For n = 16 To 24
            If n <= 17 Then
                AccountLookupAndStockTests.Fill(Path.Combine(d, "F" & n), "", "", {GetString2(134882), "15032024", GetString2(135162) & "1", If(n = 16, "10", "22")})
            Else
                AccountLookupAndStockTests.Fill(Path.Combine(d, "F" & n), "", "")
            End If
        Next
        Try
            Using f As New App.VatDetails.VatRateForm()
                ' The method is private, so it is reached by reflection; its count comes back
                ' boxed, so the expected value must be a Long for Equal to match.
                Dim count = GetType(App.VatDetails.VatRateForm).GetMethod("CountMatchingRecords", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {"22"})
                Assert.Equal(1L, count)
            End Using
        Finally
            sx_CloseAll()
            For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
            Directory.Delete(d, True)
        End Try
    End Sub
End Class
