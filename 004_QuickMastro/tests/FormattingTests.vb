' Checks DateFormatter's patterns and rounding under an Italian culture, and
' FileReplacer.ReplaceFile in a temp folder; each test builds its own objects, sharing only the
' culture.
Imports System.Globalization
Imports System.IO
Imports System.Threading

' Format rules of the program's DateFormatter, as its callers use them (day-first Italian
' settings), and the file replacement routine of FileUtilities.
Public Class FormattingTests
    Public Sub New()
        ' The day-first dates and comma decimals the tests expect rest on this culture.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
    End Sub

    <Fact>
    Public Sub DatePatternsAreCaseInsensitiveAndReadDayFirstText()
        Dim f As New QuickMastro.DateFormatter()
        Assert.Equal("20240305", f.Format(New Date(2024, 3, 5), "YYYYMMDD"))
        ' The text is read day-first as 5 March, and lower-case mm still gives the month, so the
        ' result is 03/2024.
        Assert.Equal("03/2024", f.Format("05/03/2024", "mm/yyyy"))
        Assert.Equal("05/03/2024 14:07", f.Format(New Date(2024, 3, 5, 14, 7, 0), "dd/mm/yyyy hh:nn"))
    End Sub

    <Fact>
    Public Sub AmountPatternRoundsHalfAwayAndLeavesTextThatIsNoNumber()
        Dim f As New QuickMastro.DateFormatter()
        Assert.Equal("1.234,57", f.Format("1234,565", "#,##0.00"))
        ' 2.125 rounds half away from zero to 2,13 rather than to the even 2,12.
        Assert.Equal("2,13", f.VB_DECIMAL_ROUND(2.125, "0.00"))
        Assert.Equal("12a,5", f.Format("12a,5", "0.00"))
    End Sub

    <Fact>
    Public Sub ReplaceFileCopiesOverTheTargetAndDropsItsCompanion()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "h004fr" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim src As String = Path.Combine(dir, "new.dbf"), dst As String = Path.Combine(dir, "old.dbf")
        File.WriteAllText(src, "fresh")
        File.WriteAllText(dst, "stale")
        ' The companion shares the target's base name, with a suffix taken from the string table.
        Dim companion As String = Path.Combine(dir, "old" & Resources2.StringTable.GetString2(177568))
        File.WriteAllText(companion, "index")
        FileUtilities.FileReplacer.ReplaceFile(src, dst, "")
        Assert.Equal("fresh", File.ReadAllText(dst))
        Assert.False(File.Exists(companion))
        Directory.Delete(dir, True)
    End Sub
End Class
