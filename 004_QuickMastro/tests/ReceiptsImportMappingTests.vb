' Fills a three-column source grid with a header row and one data row, maps it through the 16
' field combo boxes, and runs the form's private Memorizzagriglia step by reflection inside
' CoreTests.RunEntry. The output grid is then checked, and each test creates and deletes its own
' temp folder.
Imports System.IO
Imports System.Reflection

' The receipts import's field mapping, run through the program's own code.
<Collection("AppState")>
Public Class ReceiptsImportMappingTests

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
    End Sub

    ' Receipts import (DateFormatting.DateFormatForm, Registra) with the header box ticked and the
    ' 16th field mapped: the header row is left out and the 16th field reaches output column 16.
    <Fact>
    Public Sub ReceiptsImportSkipsTheHeaderAndKeepsTheSixteenthField()
        Dim dir = Path.Combine(Path.GetTempPath(), "h004i39b" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir)
        Try
            Using f As New DateFormatting.DateFormatForm()
                ' The private StringSql field is pointed at a file inside the temp folder, so the
                ' form's path lies in the folder the Finally block deletes.
                f.GetType().GetField("StringSql", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, dir & "A_TBCONTI.txt")
                f.FlexConti.Cols = 3 : f.FlexConti.RowCount = 2
                For c = 0 To 2
                    f.FlexConti.TextMatrix(0, c) = {"Codice", "Data", "Bollo"}(c)
                    f.FlexConti.TextMatrix(1, c) = {"A1", "05/03/2024", "2,00"}(c)
                Next
                For c = 0 To 15
                    ' Item 0 ignores the field and item k takes source column k-1. So combo 15 set
                    ' to index 3 takes "Col. 3", the Bollo value "2,00", which the assert expects
                    ' in output column 16.
                    f.cmbField(c).Items.AddRange({"Ignore", "Col. 1", "Col. 2", "Col. 3"})
                    f.cmbField(c).SelectedIndex = 0
                Next
                f.cmbField(0).SelectedIndex = 1 : f.cmbField(1).SelectedIndex = 2 : f.cmbField(15).SelectedIndex = 3
                f.chkEscludiHeader.Checked = True : f.optDataFormatGG_MM_YYYY.Checked = True
                CoreTests.RunEntry(Sub() f.GetType().GetMethod("Memorizzagriglia", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing), Function(x) False)
                Assert.Equal(13, f.CurrentStep)
                ' Two source rows minus the excluded header row leave one output row.
                Assert.Equal(1, f.flexGrigliaDati.RowCount)
                Assert.Equal("A1|05/03/2024|2,00", f.flexGrigliaDati.TextMatrix(0, 1) & "|" & f.flexGrigliaDati.TextMatrix(0, 2) & "|" & f.flexGrigliaDati.TextMatrix(0, 16))
            End Using
        Finally
            Directory.Delete(dir, True)
        End Try
    End Sub
End Class
