Imports System.IO
Imports System.Linq

' The received e-invoices' import (QuickMastro.frm_FTE_Import_FTELE_XML), made
' as its callers make it (New), on a temp company folder.
<Collection("AppState")>
Public Class EInvoiceImportDateAndFlagTests
    Implements IDisposable
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "h004i45d" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly saved As List(Of (Reflection.FieldInfo, Object)) = GetType(SessionState.AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(dir & "AZ1")
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Apollo.ApolloAPI.sx_CloseAll()
        For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
        Try
            Directory.Delete(dir, True)
        Catch ex As IOException
        End Try
    End Sub

    Private Shared Function Run(f As QuickMastro.frm_FTE_Import_FTELE_XML, name As String, ParamArray args As Object()) As Object
        Return GetType(QuickMastro.frm_FTE_Import_FTELE_XML).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).Invoke(f, args)
    End Function

    ' A registration date typed in short form (day and month of one digit), inside the accounting
    ' year: the check takes it as a date and keeps it (out of the year it would become KeyInput).
    <Fact>
    Public Sub AShortRegistrationDateIsAcceptedAsTyped()
        SessionState.AppState.DisplayFooterText = "01/01/2024" : SessionState.AppState.PeriodEndText = "31/12/2024" : SessionState.AppState.KeyInput = "01/01/2024"
        Using f As New QuickMastro.frm_FTE_Import_FTELE_XML
            f.txtDataReg.Text = "5/3/2024"
            CoreTests.RunEntry(Sub() Run(f, "ValidateRegistrationDate", f.txtDataReg, New ComponentModel.CancelEventArgs()), AddressOf CoreTests.CloseForm)
            Assert.Equal("5/3/2024", f.txtDataReg.Text)
        End Using
    End Sub

    ' Saving the sales set-up with two flag names in its grid over a table that holds three: the
    ' table keeps the two names of the grid and the third record goes.
    <Fact>
    Public Sub SavedFlagNamesLeaveNoStaleRecordBehind()
        Dim db = dir & "AZ1" & "flagnomi.dbf"
        Apollo.ApolloAPI.sx_Use(db, "FLG")
        For Each v In {("A", "1"), ("B", "2"), ("C", "3")}
            Apollo.ApolloAPI.sx_AppendBlank()
            Apollo.ApolloAPI.sx_Replace("M106_NOMEFLAGELE", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(v.Item1))
            Apollo.ApolloAPI.sx_Replace("M106_NOMESULGESTIONALE", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(v.Item2))
        Next
        Apollo.ApolloAPI.sx_Close()
        SessionState.AppState.DefaultFilter = db
        Using f As New QuickMastro.frm_FTE_Import_FTELE_XML
            With f.gridCodiceValore
                .Cols = 3 : .RowCount = 2
                .TextMatrix(0, 0) = "X" : .TextMatrix(1, 0) = "Y" ' no account, so no account lookup opens
            End With
            CoreTests.RunEntry(Sub() Run(f, "RegistraContiPredefinitiFV"), AddressOf CoreTests.CloseForm)
        End Using
        Apollo.ApolloAPI.sx_CloseAll()
        Apollo.ApolloAPI.sx_Use(db, "FLG")
        Dim names As New List(Of String)
        Apollo.ApolloAPI.sx_GoTop()
        Do Until Apollo.ApolloAPI.sx_Eof()
            names.Add(Apollo.ApolloAPI.sx_GetString("M106_NOMEFLAGELE").Trim)
            Apollo.ApolloAPI.sx_Skip(1)
        Loop
        Apollo.ApolloAPI.sx_Close()
        Assert.Equal({"X", "Y"}, names)
    End Sub

    ' Folder check of the received files (InvoiceUtilities.SynchronizeDirectoryFiles): a file whose
    ' first identifier is not yet in the alternate file, with its code in the registry, writes that
    ' identifier on the alternate record of the code.
    <Fact>
    Public Sub FolderCheckWritesANewIdentifierOnItsCodesRecord()
        Dim G = Function(n As Integer) Resources2.StringTable.GetString2(n)
        ' A value is read from one character after the delimiter's start (one character long in the program).
        Dim id = G(1938).Substring(1) & "ID9", code = G(1938).Substring(1) & "IT123"
        Apollo.ApolloAPI.sx_Use(SessionState.AppState.CountryName, "M")
        Apollo.ApolloAPI.sx_AppendBlank() : Apollo.ApolloAPI.sx_Replace(G(113260), 1024, code)
        Apollo.ApolloAPI.sx_IndexTag(0, G(46454), G(113260))
        Apollo.ApolloAPI.sx_Use(SessionState.AppState.StateName, "A")
        Apollo.ApolloAPI.sx_AppendBlank() : Apollo.ApolloAPI.sx_Replace(G(949428), 1024, code) : Apollo.ApolloAPI.sx_Replace(G(113442), 1024, "OLD")
        Apollo.ApolloAPI.sx_IndexTag(0, G(92264), G(113442)) : Apollo.ApolloAPI.sx_IndexTag(0, G(265860), G(949428))
        Apollo.ApolloAPI.sx_CloseAll()
        SessionState.AppState.ShipToAddress = dir : SessionState.AppState.SupplierName = SessionState.AppState.StateName
        Directory.CreateDirectory(dir & "F" & G(37208))
        File.WriteAllText(Path.Combine(dir & "F" & G(37208), "a.xml"), "x" & G(1012018) & G(1938) & "ID9" & G(1217340) & G(1217382) & G(1938) & "IT123" & G(1217404))
        CoreTests.RunEntry(Sub() ElectronicInvoiceImport.InvoiceUtilities.SynchronizeDirectoryFiles("F"), AddressOf CoreTests.CloseForm)
        Apollo.ApolloAPI.sx_Use(SessionState.AppState.StateName, "A")
        Apollo.ApolloAPI.sx_Go(1)
        Assert.Equal(id, Apollo.ApolloAPI.sx_GetString(G(113442)).Trim)
    End Sub
End Class
