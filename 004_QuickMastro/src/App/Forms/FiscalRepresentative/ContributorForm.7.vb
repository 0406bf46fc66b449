' Handles the contributor form's toolbar actions and startup. Startup sizes the window and builds
' the grids, clears two of them, and loads data while a loading frame replaces the tab control.
' The period buttons highlight the chosen button, reset the others to white, and write start and
' end texts into mskData1 and mskData2. The selection and sort actions act only on the grid of the
' currently selected SSTab1 tab. The same index-to-grid mapping is repeated in each of these
' handlers, so adding or reordering tabs means updating all of them.
Imports System.ComponentModel
Imports ControlTheming
Imports DocumentLauncher
Imports Formatting
Imports SessionState

Namespace App.Forms.FiscalRepresentative
Partial Friend Class ContributorForm
    Inherits Form

    ''' <summary>
    ''' Makes the form 50 pixels shorter and narrower than the main screen's bounds, then hands
    ''' placement to AppUtilities.PositionForm.
    ''' </summary>
    Private Sub SizeToMainScreen()

        Me.Height = AppState.ScreenInfo.pubMainScreen.Bounds.Height - 50
        Me.Width = AppState.ScreenInfo.pubMainScreen.Bounds.Width - 50

        Dim formBounds As Rectangle
        formBounds = AppUtilities.PositionForm(Me, 0, 0, True)

    End Sub

    ''' <summary>
    ''' A documentKey of "" or Nothing exits here, because VB string equality treats Nothing as
    ''' equal to "". Any other value is normalized before it is dispatched.
    ''' </summary>
    Private Sub ApplyValueIfNotEmpty(ByVal documentKey As String)

        If documentKey = "" Then Exit Sub

        DocumentDispatcher.OpenDocumentLoop(AmountFormatter.NormalizeTextSafe(documentKey))

    End Sub

    ''' <summary>
    ''' Uses the trimmed text in column 1 of FlexVariazioni's current row. A blank cell stops here,
    ''' so nothing is dispatched.
    ''' </summary>
    Private Sub ApplySelectedRowValue()

        Dim Path As String

        With FlexVariazioni
            Path = Trim(.TextMatrix(.Row, 1))
        End With

        If Path = "" Then Exit Sub

        DocumentDispatcher.OpenDocumentLoop(AmountFormatter.NormalizeTextSafe(Path))

    End Sub

    ''' <summary>
    ''' Sets the first-semester range. It shares its start text with SelectTrimester1Range and its
    ''' end text with SelectTrimester2Range. Unlike the other period buttons, it highlights in
    ''' LightGreen.
    ''' </summary>
    Private Sub HighlightFirstSemesterRange(sender As Object, e As EventArgs) Handles cmdPrimoSem.Click

      cmdTrim1.BackColor = Color.White
      cmdTrim2.BackColor = Color.White
      cmdTrim3.BackColor = Color.White
      cmdTrim4.BackColor = Color.White
      cmdPrimoSem.BackColor = Color.LightGreen
      cmdSecSemetre.BackColor = Color.White
      ' Mid takes 4 characters from position 7, so "ABCDEFGHIJ" yields "GHIJ". If the text is
      ' shorter than 7 characters, Mid returns "" and only the string-table prefix remains.
      mskData1.Text = Resources2.StringTable.GetString2(273218) + Mid(AppState.DisplayFooterText, 7, 4)
      mskData2.Text = Resources2.StringTable.GetString2(273506) + Mid(AppState.DisplayFooterText, 7, 4)

    End Sub
    ''' <summary>
    ''' Sets the second-semester range. It shares its start text with SelectTrimester3Range and its
    ''' end text with SelectTrimester4Range.
    ''' </summary>
    Private Sub SelectSecondSemesterRange(sender As Object, e As EventArgs) Handles cmdSecSemetre.Click
      cmdTrim1.BackColor = Color.White
      cmdTrim2.BackColor = Color.White
      cmdTrim3.BackColor = Color.White
      cmdTrim4.BackColor = Color.White
      cmdPrimoSem.BackColor = Color.White
      cmdSecSemetre.BackColor = Color.Green
      mskData1.Text = Resources2.StringTable.GetString2(273314) + Mid(AppState.DisplayFooterText, 7, 4)
      mskData2.Text = Resources2.StringTable.GetString2(265356) + Mid(AppState.DisplayFooterText, 7, 4)

    End Sub
    ''' <summary>
    ''' DefaultButton2 makes No the default answer. The first column is filled only on an explicit
    ''' Yes.
    ''' </summary>
    Private Sub ConfirmSetFirstColumnTrim1(sender As Object, e As EventArgs) Handles cmdSelAll.Click

        If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(389026), MsgBoxStyle.Question + MsgBoxStyle.YesNo _
           + MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then

            FillActiveGridFirstColumn(Resources2.StringTable.GetString2(8578))

        End If
      End Sub
    ''' <summary>
    ''' This is the same confirmation flow as the handler above, with a different prompt and a
    ''' different fill value.
    ''' </summary>
    Private Sub ConfirmSetFirstColumnTrim2(sender As Object, e As EventArgs) Handles cmdDeselAll.Click
        If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(389144), MsgBoxStyle.Question + MsgBoxStyle.YesNo _
           + MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then

            FillActiveGridFirstColumn(Resources2.StringTable.GetString2(1580))
        End If

    End Sub
    ''' <summary>
    ''' Tab indexes map to grids as follows: 0 is FlexSource, 1 is FlexVariazioni, 2 is FlexPassive
    ''' and 3 is Flex_NV_Passive. Any other tab changes nothing, and a grid with zero rows is left
    ''' untouched.
    ''' </summary>
    Private Sub FillActiveGridFirstColumn(cellValue As String)

        Dim i As Integer
        If SSTab1.SelectedIndex = 0 Then
            With FlexSource
                For i = 0 To .RowCount - 1
                    .TextMatrix(i, 0) = cellValue
                Next
            End With
        End If
        If SSTab1.SelectedIndex = 1 Then

            With FlexVariazioni
                For i = 0 To .RowCount - 1
                    .TextMatrix(i, 0) = cellValue
                Next
            End With
        End If

        If SSTab1.SelectedIndex = 2 Then

            With FlexPassive
                For i = 0 To .RowCount - 1
                    .TextMatrix(i, 0) = cellValue
                Next
            End With

        End If


        If SSTab1.SelectedIndex = 3 Then

            With Flex_NV_Passive
                For i = 0 To .RowCount - 1
                    .TextMatrix(i, 0) = cellValue
                Next
            End With
        End If

    End Sub
  ''' <summary>
  ''' Each trimester handler gives its own button Green and resets the other five to white. This
  ''' leaves exactly one period button highlighted.
  ''' </summary>
  Private Sub SelectTrimester1Range(sender As Object, e As EventArgs) Handles cmdTrim1.Click
    cmdTrim1.BackColor = Color.Green
    cmdTrim2.BackColor = Color.White
    cmdTrim3.BackColor = Color.White
    cmdTrim4.BackColor = Color.White
    cmdPrimoSem.BackColor = Color.White
    cmdSecSemetre.BackColor = Color.White
    mskData1.Text = Resources2.StringTable.GetString2(273218) + Mid(AppState.DisplayFooterText, 7, 4)
    mskData2.Text = Resources2.StringTable.GetString2(273458) + Mid(AppState.DisplayFooterText, 7, 4)

    End Sub
  Private Sub SelectTrimester2Range(sender As Object, e As EventArgs) Handles cmdTrim2.Click
    cmdTrim2.BackColor = Color.Green
    cmdTrim1.BackColor = Color.White
    cmdTrim3.BackColor = Color.White
    cmdTrim4.BackColor = Color.White
    cmdPrimoSem.BackColor = Color.White
    cmdSecSemetre.BackColor = Color.White
    mskData1.Text = Resources2.StringTable.GetString2(273266) + Mid(AppState.DisplayFooterText, 7, 4)
    mskData2.Text = Resources2.StringTable.GetString2(273506) + Mid(AppState.DisplayFooterText, 7, 4)

  End Sub
  Private Sub SelectTrimester3Range(sender As Object, e As EventArgs) Handles cmdTrim3.Click
    cmdTrim3.BackColor = Color.Green
    cmdTrim1.BackColor = Color.White
    cmdTrim2.BackColor = Color.White
    cmdTrim4.BackColor = Color.White
    cmdPrimoSem.BackColor = Color.White
    cmdSecSemetre.BackColor = Color.White
    mskData1.Text = Resources2.StringTable.GetString2(273314) + Mid(AppState.DisplayFooterText, 7, 4)
    mskData2.Text = Resources2.StringTable.GetString2(273554) + Mid(AppState.DisplayFooterText, 7, 4)

  End Sub
  Private Sub SelectTrimester4Range(sender As Object, e As EventArgs) Handles cmdTrim4.Click
    cmdTrim4.BackColor = Color.Green
    cmdTrim1.BackColor = Color.White
    cmdTrim2.BackColor = Color.White
    cmdTrim3.BackColor = Color.White
    cmdPrimoSem.BackColor = Color.White
    cmdSecSemetre.BackColor = Color.White
    mskData1.Text = Resources2.StringTable.GetString2(273362) + Mid(AppState.DisplayFooterText, 7, 4)
    mskData2.Text = Resources2.StringTable.GetString2(265356) + Mid(AppState.DisplayFooterText, 7, 4)

  End Sub
  ''' <summary>
  ''' Delegates all of its work to ExportActiveGridToFile.
  ''' </summary>
  Private Sub OnRefreshClicked(sender As Object, e As EventArgs) Handles ExportXlsButton.Click

    ExportActiveGridToFile()

  End Sub

  ''' <summary>
  ''' Sorts the active grid ascending by a column chosen by key code. The codes 113 through 118 are
  ''' F2 to F7 in the Keys enumeration and map to columns 4, 2, 6, 7, 14 and 18. Only tabs 4, 0 and
  ''' 2 respond; other tabs ignore these keys.
  ''' </summary>
  Private Sub SortGridByFunctionKey(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
    Dim KeyCode As Short = CShort(e.KeyCode)
    Dim Condizione As Short = CShort(e.KeyData \ &H10000)

    If SSTab1.SelectedIndex = 4 Then
      With FlexScarti
        If KeyCode = 113 Then
          ' Before sorting, the selection moves to row 0 and the target column. Each key block
          ' repeats this step.
          .RowSel = 0
          .Row = 0
          .ColSel = 4
          .Col = 4
          .Sort_Manuale({4}, ListSortDirection.Ascending, 0)
        End If
        If KeyCode = 114 Then
          .RowSel = 0
          .Row = 0
          .ColSel = 2
          .Col = 2
          .Sort_Manuale({2}, ListSortDirection.Ascending, 0)
        End If
        If KeyCode = 115 Then
          .RowSel = 0
          .Row = 0
          .ColSel = 6
          .Col = 6
          .Sort_Manuale({6}, ListSortDirection.Ascending, 0)
        End If
        If KeyCode = 116 Then
          .RowSel = 0
          .Row = 0
          .ColSel = 7
          .Col = 7
          .Sort_Manuale({7}, ListSortDirection.Ascending, 0)
        End If
        If KeyCode = 117 Then
          .RowSel = 0
          .Row = 0
          .ColSel = 14
          .Col = 14
          .Sort_Manuale({14}, ListSortDirection.Ascending, 0)
        End If
        If KeyCode = 118 Then
          .RowSel = 0
          .Row = 0
          .ColSel = 18
          .Col = 18
          .Sort_Manuale({18}, ListSortDirection.Ascending, 0)
        End If

      End With
    End If
    ' This block uses the same key-to-column mapping as the FlexScarti block above.
    If SSTab1.SelectedIndex = 0 Then
      With FlexSource
        If KeyCode = 113 Then
          .RowSel = 0
          .Row = 0
          .ColSel = 4
          .Col = 4
          .Sort_Manuale({4}, ListSortDirection.Ascending, 0)
        End If
        If KeyCode = 114 Then
          .RowSel = 0
          .Row = 0
          .ColSel = 2
          .Col = 2
          .Sort_Manuale({2}, ListSortDirection.Ascending, 0)
        End If
        If KeyCode = 115 Then
          .RowSel = 0
          .Row = 0
          .ColSel = 6
          .Col = 6
          .Sort_Manuale({6}, ListSortDirection.Ascending, 0)
        End If
        If KeyCode = 116 Then
          .RowSel = 0
          .Row = 0
          .ColSel = 7
          .Col = 7
          .Sort_Manuale({7}, ListSortDirection.Ascending, 0)
        End If
        If KeyCode = 117 Then
          .RowSel = 0
          .Row = 0
          .ColSel = 14
          .Col = 14
          .Sort_Manuale({14}, ListSortDirection.Ascending, 0)
        End If
        If KeyCode = 118 Then
          .RowSel = 0
          .Row = 0
          .ColSel = 18
          .Col = 18
          .Sort_Manuale({18}, ListSortDirection.Ascending, 0)
        End If

      End With
    End If
    ' The key-to-column mapping is identical here as well. If it changes, all three blocks must be
    ' kept in step.
    If SSTab1.SelectedIndex = 2 Then
      With FlexPassive

        If KeyCode = 113 Then
          .RowSel = 0
          .Row = 0
          .ColSel = 4
          .Col = 4
          .Sort_Manuale({4}, ListSortDirection.Ascending, 0)
        End If
        If KeyCode = 114 Then
          .RowSel = 0
          .Row = 0
          .ColSel = 2
          .Col = 2
          .Sort_Manuale({2}, ListSortDirection.Ascending, 0)
        End If
        If KeyCode = 115 Then
          .RowSel = 0
          .Row = 0
          .ColSel = 6
          .Col = 6
          .Sort_Manuale({6}, ListSortDirection.Ascending, 0)
        End If
        If KeyCode = 116 Then
          .RowSel = 0
          .Row = 0
          .ColSel = 7
          .Col = 7
          .Sort_Manuale({7}, ListSortDirection.Ascending, 0)
        End If
        If KeyCode = 117 Then
          .RowSel = 0
          .Row = 0
          .ColSel = 14
          .Col = 14
          .Sort_Manuale({14}, ListSortDirection.Ascending, 0)
        End If
        If KeyCode = 118 Then
          .RowSel = 0
          .Row = 0
          .ColSel = 18
          .Col = 18
          .Sort_Manuale({18}, ListSortDirection.Ascending, 0)
        End If


      End With
    End If
  End Sub

  ''' <summary>
  ''' Val returns 0 for non-numeric text, so an unparseable ClientNote leaves the title and checkbox
  ''' unchanged. This check runs before the error handler is installed.
  ''' </summary>
  Public Sub InitializeForm()

    If Val(AppState.ClientNote) > 18 Then
      Me.Text = Resources2.StringTable.GetString2(389266)
      chkSoggResidentiIT.CheckState = CheckState.Checked
    End If


    ' From here on, any runtime error jumps to errxx, and execution resumes at the statement after
    ' the one that failed. A failing step is therefore skipped rather than ending initialization.
    On Error GoTo errxx
    SizeToMainScreen()

    InitializeGrids()

    Dim nAnno As Integer
    ' The reference text comes from characters 7 to 10 of either CurrencyCode or
    ' DisplayFooterText. The choice depends on whether UnitOfMeasure matches string-table entry
    ' 360.
    If AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) Then
      nAnno = CInt(Val(AppState.ContactEmail))
      txtAnnoRiferimento.Text = Mid(AppState.CurrencyCode, 7, 4)
    Else
      nAnno = CInt(Val(AppState.ClientNote))
      txtAnnoRiferimento.Text = Mid(AppState.DisplayFooterText, 7, 4)
    End If

    ' FlexSource and FlexPassive are emptied before loading, so rows from an earlier load cannot
    ' remain. FrameLoad is shown and SSTab1 is hidden while LoadContributorData runs.
    FlexSource.RowCount = 0
    FlexPassive.RowCount = 0
    FrameLoad.Visible = True
    SSTab1.Visible = False
    LoadContributorData()
    FrameBarra.Visible = False
    Exit Sub

' Resume Next continues after the failing statement. Because of this, later steps such as hiding
' FrameBarra still run after an error.
errxx:
    Resume Next

  End Sub

End Class
End Namespace
