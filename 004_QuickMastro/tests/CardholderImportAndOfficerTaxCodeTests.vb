Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms
Imports Apollo.ApolloAPI
Imports SessionState

' The cardholder import of the ETS import screen and the tax-code clean-up of
' the officers' screen, over a company folder.
<Collection("AppState")>
Public Class CardholderImportAndOfficerTaxCodeTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "h004i45c" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly _saved As Collections.Generic.List(Of (FieldInfo, Object))

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        _saved = GetType(AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()
        Directory.CreateDirectory(_dir & "AZ1")
        AppState.ClientCode = _dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1"
        AppState.CurrencyCode = "01/01/2024" : AppState.CurrencySymbol = "31/12/2024"
        FileServices.FileSetup.rll_setfile()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each v In _saved : v.Item1.SetValue(Nothing, v.Item2) : Next
        sx_CloseAll()
        Try : Directory.Delete(_dir, True) : Catch : End Try
    End Sub

    Private Shared Sub Map(c As ComboBox, column As Integer)
        If c.Items.Count = 0 Then c.Items.AddRange({"", "A", "B", "C", "D", "E", "F"})
        c.SelectedIndex = column + 1
    End Sub

    ' A cardholder row whose start date cannot be read ("n.d."), with no end-date column and both
    ' extra fields: the import goes through, the card runs from the period's start (01/01/2024) to
    ' 31/12/2024, and the member keeps extra field 1 instead of having it overwritten by field 2.
    <Fact>
    Public Sub CardholderImportOfAnUnreadableStartDateKeepsFirstExtraField()
        Using f As New QuickMastro.frm_ETS_ImportazioneAna()
            With f.gridLista
                .ColumnCount = 6 : .RowCount = 2 ' row 0 is the header row the screen skips by default
                .TextMatrix(1, 0) = "RSSMRA80A01H501U" : .TextMatrix(1, 1) = "ROSSI" : .TextMatrix(1, 2) = "MARIO"
                .TextMatrix(1, 3) = "n.d." : .TextMatrix(1, 4) = "PRIMO" : .TextMatrix(1, 5) = "SECONDO"
            End With
            Map(f.cmbCodFiscale, 0) : Map(f.cmbCognome, 1) : Map(f.cmbNome, 2) : Map(f.cmbDTINIZIO, 3)
            Map(f.cmbCampo1, 4) : Map(f.cmbCampo2, 5)
            Dim run As MethodInfo = GetType(QuickMastro.frm_ETS_ImportazioneAna).GetMethod("ImportAnagraficaMouseClick", BindingFlags.Instance Or BindingFlags.NonPublic)
            CoreTests.RunEntry(Sub() run.Invoke(f, {Nothing, Nothing}), Function(x) False)
        End Using
        sx_CloseAll()
        Dim S As Func(Of Integer, String) = Function(k) sx_GetString(Resources2.StringTable.GetString2(k)).Trim
        Assert.True(Data.BatchRunner.SyncThirdStream("", False))
        sx_Select(Data.BatchRunner.Setting124) : sx_GoTop()
        Assert.Equal("01/01/2024", S(772734))
        Assert.Equal("31/12/2024", S(29746))
        sx_CloseAll()
        Assert.True(Data.BatchRunner.RunSecondaryTagSync("", False))
        sx_Select(Data.BatchRunner.Setting126) : sx_GoTop()
        Assert.Equal("PRIMO", S(826808))
        Assert.Equal("SECONDO", sx_GetString("ANMEMO15").Trim)
        sx_CloseAll()
    End Sub

    ' A tax code typed fully in lower case loses every letter: the scan restarts at the first
    ' character after each removal, so no lower-case letter stays at the front.
    <Fact>
    Public Sub OfficerTaxCodeDropsLeadingLowerCaseLetters()
        Using f As New QuickMastro.frm_ETS_Cariche()
            f.txtCodiceFiscale.Text = "ab12"
            GetType(QuickMastro.frm_ETS_Cariche).GetMethod("StripNonAlphanumericFiscalCode", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {f.txtCodiceFiscale, New System.ComponentModel.CancelEventArgs()})
            Assert.Equal("12", f.txtCodiceFiscale.Text)
        End Using
    End Sub
End Class
