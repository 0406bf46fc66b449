Imports System.IO
Imports System.Windows.Forms
Imports SessionState

' Handlers of the ETS, e-invoice and fixed-assets screens that nothing joined, now joined to
' their controls; each screen opened the way its caller opens it.
<Collection("AppState")>
Public Class JoinedEtsAndFixedAssetsHandlerTests
    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Dim dir As String = Path.Combine(Path.GetTempPath(), "s3oa2_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir)
        AppState.ClientCode = dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1" : AppState.CurrentFolder = dir
        FileServices.FileSetup.rll_setfile()
    End Sub

    ' Raises a control's event as the user's action would (Leave, Validating, MouseClick).
    Private Shared Sub Raise(c As Control, method As String, e As EventArgs)
        GetType(Control).GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {e})
    End Sub

    ' Runs act on the ETS menu entry's screen of type T (the menu opens it as a dialog), then closes it.
    Private Shared Sub OnEtsScreen(Of T As Form)(entry As String, act As Action(Of T))
        Using menu As New QuickMastro.frm_ETS()
            menu.Show()
            Dim b = menu.Controls.OfType(Of Button)().First(Function(x) x.Text.StartsWith(entry))
            CoreTests.RunEntry(AddressOf b.PerformClick,
                Function(f)
                    If TypeOf f IsNot T Then Return CoreTests.CloseForm(f)
                    Try
                        act(DirectCast(f, T))
                    Finally
                        f.AutoValidate = AutoValidate.Disable
                        f.Close()
                    End Try
                    Return True
                End Function)
        End Using
    End Sub

    ' ETS donations statement: the reference year is padded to four digits when its box is left, and
    ' the donations limit is rewritten as a plain number when it is validated.
    <Fact>
    Public Sub EtsDonationsYearAndLimitAreNormalisedWhenTheirBoxesChange()
        Dim year As String = Nothing, limit As String = Nothing
        OnEtsScreen(Of QuickMastro.frm_ETS_ComunicazErogazioni)("Comunicazione erogazioni",
            Sub(f)
                f.txtAnnoRiferimento.Text = "24"
                Raise(f.txtAnnoRiferimento, "OnLeave", EventArgs.Empty)
                f.txtImportoErogati.Text = "1500.5"
                Raise(f.txtImportoErogati, "OnValidating", New System.ComponentModel.CancelEventArgs())
                year = f.txtAnnoRiferimento.Text : limit = f.txtImportoErogati.Text
            End Sub)
        Assert.Equal("0024", year)
        Assert.Equal(" 1500.5", limit)
    End Sub

    ' ETS catalogue, receipt layout: the reset button empties the layout grid (the default picture it
    ' then copies is missing here: its message box is answered).
    <Fact>
    Public Sub EtsReceiptLayoutResetEmptiesTheLayoutGrid()
        Dim rows As Integer = -1
        OnEtsScreen(Of QuickMastro.frm_ETS_Configura)("Configurazione",
            Sub(f)
                f.dgModelloRic.RowCount += 2
                Raise(f.cmdResetModRic, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
                rows = f.dgModelloRic.RowCount
            End Sub)
        Assert.Equal(0, rows)
    End Sub

    ' Fixed-assets book (VAT page): with no asset in its list, the grid is locked against typing once
    ' the book is shown.
    <Fact>
    Public Sub FixedAssetsBookWithoutAssetsLocksItsGridWhenShown()
        AppState.CurrentDateTimeText = "31/12/2024" : AppState.UnitOfMeasure = "N"
        AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Screen.PrimaryScreen}
        Using page As New QuickMastro.frm_MenuIVA()
            page.Show()
            CoreTests.RunEntry(AddressOf page.cmdLibroCespiti.PerformClick, Function(f) False)
            Dim book As Form = Application.OpenForms.Cast(Of Form).First(Function(f) f.GetType().Name = "FixedAssets")
            Application.DoEvents()
            Dim grid = DirectCast(book.GetType().GetProperty("flexCespiti", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).GetValue(book), DataGridView)
            Dim mode = grid.EditMode
            book.Close()
            Assert.Equal(DataGridViewEditMode.EditProgrammatically, mode)
        End Using
    End Sub
End Class
