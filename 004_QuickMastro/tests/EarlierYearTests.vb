Imports System.IO
Imports System.Linq

' The orders import's year and the earlier-year source, run through the program's
' own code.
<Collection("AppState")>
Public Class EarlierYearTests

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
    End Sub

    ' Orders import (ConversionImport.ImportForm, made and loaded as InvoiceEntry2's orders button
    ' does), year 24 with the previous year ticked: no work area answers the operation, so the load
    ' stops with its message while year 23 is read; the company is left on year 24, not on 23.
    <Fact>
    Public Sub OrdersLoadStoppedOnTheEarlierYearPutsTheYearBack()
        Dim dir = Path.Combine(Path.GetTempPath(), "h004i39a" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Dim saved = GetType(SessionState.AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()
        Directory.CreateDirectory(dir)
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        SessionState.AppState.ClientNote = "24" : SessionState.AppState.UnitOfMeasure = "N"
        FileServices.FileSetup.rll_setfile()
        Try
            Data.BatchRunner.RunOrderedPageBatch(Resources2.StringTable.GetString2(70), False)
            Apollo.ApolloAPI.sx_CloseAll()
            Using f As New ConversionImport.ImportForm()
                f.OperationType = QuickMastro.ModConstant.E_DGOEXT : f.SequenceNumber = 1
                f.chkAnnoPrec.Checked = True
                CoreTests.RunEntry(Sub() f.LoadCustomerGrid("F001"), Function(x) False)
            End Using
            Assert.Equal("24", SessionState.AppState.ClientNote)
        Finally
            For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
            Apollo.ApolloAPI.sx_CloseAll()
            Directory.Delete(dir, True)
        End Try
    End Sub

    ' Earlier-year source (Data.BatchRunner.ResolveSourceFile, as the payment schedule and the
    ' accounting screens call it for year 23): both files of the year exist but the first one is
    ' damaged, so it cannot be opened; the caller gets 99, not the 0 that lets it read on.
    <Fact>
    Public Sub EarlierYearFileThatCannotBeOpenedIsNotReportedOpen()
        Dim dir = Path.Combine(Path.GetTempPath(), "h004i39a" & Guid.NewGuid().ToString("N"))
        Dim saved = GetType(SessionState.AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()
        Dim cwd = Environment.CurrentDirectory
        Directory.CreateDirectory(dir)
        ' The names are upper-cased before use, so the company folder is given relative to the
        ' working folder.
        Environment.CurrentDirectory = dir
        SessionState.AppState.ClientCode = "" : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        SessionState.AppState.ReportNotesText = "ARC"
        Dim year = Val("23").ToString(Resources2.StringTable.GetString2(498))
        ' The open adds .DBF to a name without an extension; the hidden suffix has none here.
        File.WriteAllText("AZ1ARC" & year & Resources2.StringTable.GetString2(90252), "")
        File.WriteAllText("AZ1ARC" & year & Resources2.StringTable.GetString2(90252) & ".DBF", "damaged")
        File.WriteAllText("AZ1ARC" & year & Resources2.StringTable.GetString2(177568), "")
        Dim result As Integer = -1
        Try
            CoreTests.RunEntry(Sub() Data.BatchRunner.ResolveSourceFile(result, "23"), Function(x) False)
            Assert.Equal(99, result)
        Finally
            For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
            Apollo.ApolloAPI.sx_CloseAll()
            Environment.CurrentDirectory = cwd
            Directory.Delete(dir, True)
        End Try
    End Sub
End Class
