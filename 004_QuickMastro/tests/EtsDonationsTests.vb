Imports System.IO
Imports System.Windows.Forms
Imports SessionState

' Handlers of the ETS donations screen that nothing joined, now joined to its controls; the
' screen opened the way its caller (the ETS menu) opens it.
<Collection("AppState")>
Public Class EtsDonationsTests
    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Dim dir As String = Path.Combine(Path.GetTempPath(), "s3od1_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir & "AZ1")
        AppState.ClientCode = dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1" : AppState.CurrentFolder = dir
        FileServices.FileSetup.rll_setfile()
    End Sub

    ' ETS donations statement (frm_ETS "Comunicazione erogazioni"): an amount typed in the donations
    ' grid is stored rounded and a negative one as 0; Esci hides the screen. Its two grids open with
    ' their columns (3 and 4: their set-up runs on Load).
    <Fact>
    Public Sub EtsDonationsGridAmountsAndExit()
        Dim amounts As New List(Of String), hidden As Boolean, columns As Integer()
        Using menu As New QuickMastro.frm_ETS()
            menu.Show()
            Dim b = menu.Controls.OfType(Of Button)().First(Function(x) x.Text.StartsWith("Comunicazione erogazioni"))
            CoreTests.RunEntry(AddressOf b.PerformClick,
                Function(f)
                    Dim c = TryCast(f, QuickMastro.frm_ETS_ComunicazErogazioni)
                    If c Is Nothing Then Return CoreTests.CloseForm(f)
                    With c.flexErogazioni
                        columns = {.ColumnCount, c.flexRimborsi.ColumnCount} : .RowCount = 2
                        .TextMatrix(0, 2) = "12.345" : .TextMatrix(1, 2) = "-5"
                        For r = 0 To 1
                            GetType(DataGridView).GetMethod("OnCellEndEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c.flexErogazioni, {New DataGridViewCellEventArgs(2, r)})
                            amounts.Add(.TextMatrix(r, 2))
                        Next
                    End With
                    c.btnUscita.PerformClick()
                    hidden = Not c.Visible
                    c.AutoValidate = AutoValidate.Disable
                    c.Close()
                    Return True
                End Function)
        End Using
        Assert.Equal({3, 4}, columns)
        Assert.Equal({" 12.35", "0"}, amounts)
        Assert.True(hidden)
    End Sub
End Class
