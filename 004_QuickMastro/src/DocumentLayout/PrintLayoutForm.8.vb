' Saves the layout settings on this form to a stored record, sizes the form to the main screen and
' fills the layout list. SaveLayout picks one of four tables from BaseIndex and reads a value from
' its last record. It then switches to another table and writes the text boxes, import settings,
' flags and amounts into record BaseIndex before committing. The sx_ calls take no table argument,
' so each acts on whichever table was opened last; every write must come after an open and before
' the commit and close. ShowFormato loads the layout list and settings, then the grid, with
' _isLandscape held True during the load.
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports CodeValues
Imports Resources2

Namespace DocumentLayout
Partial Class PrintLayoutForm
    Inherits System.Windows.Forms.Form

    Private Function SaveLayout() As Boolean
        Dim RecCount As Integer
        ' LayoutRow is BaseIndex minus one, and the Select adds the one back: BaseIndex 3 gives
        ' LayoutRow 2, opens the AS table here and later moves to record 3. A BaseIndex outside 1
        ' to 4 opens none of these four tables.
        Dim LayoutRow As Short = BaseIndex - 1
        SaveLayout = False

        Select Case LayoutRow + 1
            Case 1
                Call Data.BatchRunner.OpenReportExtraColumnAETable("", True)
            Case 2
                Call Data.BatchRunner.OpenReportExtraColumnAATable("", True)
            Case 3
                Call Data.BatchRunner.OpenReportExtraColumnASTable("", True)
            Case 4
                Call Data.BatchRunner.OpenReportExtraColumnATTable("", True)
        End Select

        ' An empty table yields 0. Otherwise the last record's field is trimmed and Val takes its
        ' leading number, so " 12 " becomes 12 and non-numeric text becomes 0.
        sx_GoBottom()
        If sx_RecCount() = 0 Then
            RecCount = 0
        Else
            RecCount = CInt(Val(sx_GetString(StringTable.GetString2(29616)).Trim))
        End If
        ' The first table is closed before the AG table is opened, so the writes below go to the
        ' AG table.
        sx_Close()
        Call Data.BatchRunner.OpenReportExtraColumnAGTable(StringTable.GetString2(70), True)

        ' Moves to the record matching BaseIndex; every following put and replace writes into that
        ' record.
        sx_Go(LayoutRow + 1)
        sx_PutDouble(StringTable.GetString2(60746), LayoutIndex)
        ' Each text value is converted to bytes and written with a width of 1024. The header and
        ' footer texts go through EncodeField first; the document type text does not.
        sx_Replace(StringTable.GetString2(90972), 1024, ByteConverter.ToDefaultBytes(txtTipoDocumento.Text))
        sx_Replace(StringTable.GetString2(117822), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtIntestazione1.Text)))
        sx_Replace(StringTable.GetString2(117842), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtIntestazione2.Text)))
        sx_Replace(StringTable.GetString2(117862), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtIntestazione3.Text)))
        sx_Replace(StringTable.GetString2(117882), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtIntestazione4.Text)))
        sx_Replace(StringTable.GetString2(117902), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtIntestazione5.Text)))
        sx_Replace(StringTable.GetString2(117922), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtIntestazione6.Text)))

        sx_Replace(StringTable.GetString2(117942), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtBottom1.Text)))
        sx_Replace(StringTable.GetString2(117960), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtBottom2.Text)))

        sx_Replace(StringTable.GetString2(179136), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtBottom3.Text)))

        sx_Replace(StringTable.GetString2(77522), 1024, ByteConverter.ToDefaultBytes(ImportSettingOne))
        sx_Replace(StringTable.GetString2(77546), 1024, ByteConverter.ToDefaultBytes(ImportSettingTwo))
        sx_Replace(StringTable.GetString2(77570), 1024, ByteConverter.ToDefaultBytes(ImportSettingThree))
        sx_Replace(StringTable.GetString2(60770), 1024, ByteConverter.ToDefaultBytes(ImportSettingFour))

        ' Val reads only the leading number, so "12,5" is stored as 12 and text with no leading
        ' digits as 0.
        sx_PutDouble(StringTable.GetString2(179104), Val(txtMargSx.Text)) 'Margine Left

        sx_PutDouble(StringTable.GetString2(179120), Val(txtMargTop.Text))

        ' Only a flag value of exactly 1 writes the true string; 0 or any other value writes the
        ' false string. The five flags below follow the same rule.
        If ConfigFlagThree = 1 Then
            sx_Replace(StringTable.GetString2(77380), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(16796))) 'True
        Else
            sx_Replace(StringTable.GetString2(77380), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580))) 'False
        End If

        If ConfigFlagFour = 1 Then
            sx_Replace(StringTable.GetString2(77402), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(16796))) 'True
        Else
            sx_Replace(StringTable.GetString2(77402), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580))) 'False
        End If

        If ConfigFlagTwo = 1 Then
            sx_Replace(StringTable.GetString2(77426), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(16796))) 'True
        Else
            sx_Replace(StringTable.GetString2(77426), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580))) 'False
        End If

        If ConfigFlagOne = 1 Then
            sx_Replace(StringTable.GetString2(77450), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(16796))) 'True
        Else
            sx_Replace(StringTable.GetString2(77450), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580))) 'False
        End If

        If ConfigFlagFive = 1 Then
            sx_Replace(StringTable.GetString2(77474), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(16796))) 'True
        Else
            sx_Replace(StringTable.GetString2(77474), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580))) 'False
        End If

        If ConfigFlagSix = 1 Then
            sx_Replace(StringTable.GetString2(77498), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(16796))) 'True
        Else
            sx_Replace(StringTable.GetString2(77498), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580))) 'False
        End If


        ' Each formatted amount is parsed back to a plain string, read with Val and rounded to two
        ' decimals before storing, so a parsed 12.3456 is saved as 12.35.
        sx_PutDouble(StringTable.GetString2(77902), Math.Round(Val(Formatting.AmountFormatter.ParseAmount(FormattedAmountA)), 2))
        sx_PutDouble(StringTable.GetString2(77926), Math.Round(Val(Formatting.AmountFormatter.ParseAmount(FormattedAmountB)), 2))
        sx_PutDouble(StringTable.GetString2(77950), Math.Round(Val(Formatting.AmountFormatter.ParseAmount(FormattedAmountC)), 2))

        ' Only the Checked state writes the true value; Unchecked and Indeterminate both write the
        ' false one.
        If chkFattDifferita.CheckState = CheckState.Checked Then
            sx_Replace(StringTable.GetString2(93832), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106))) 'True
        Else
            sx_Replace(StringTable.GetString2(93832), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360))) 'False
        End If


        ' The commit must come before the close so the record changes are kept. True is returned
        ' only after both complete.
        sx_Commit()
        sx_Close()

        SaveLayout = True

    End Function

    ''' <summary>
    ''' Sizes the form from the main screen bounds and then places it at the top-left corner. On a
    ''' 1920 by 1080 screen the form becomes 1600 wide, because of the cap, and 1020 high.
    ''' </summary>
    Public Sub FitToScreen()
        'Form FIX
        Me.Height = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
        Me.Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width
        If Me.Width > 1600 Then Me.Width = 1600
        Call ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

    ''' <summary>
    ''' LoadLayoutList has already tried to select LayoutIndex. The check below repeats that
    ''' selection and adds a fallback to entry 1, so the grid is always populated with a layout
    ''' selected.
    ''' </summary>
    Private Sub ShowFormato()

        _isLandscape = True

        FrameBottoni.Enabled = False
        SSTab1.Visible = True
        Dim LayoutRow As Short = BaseIndex - 1
        Call LoadLayoutList(LayoutRow)
        Call LoadLayoutSettings(LayoutRow)

        ' A LayoutIndex outside the combo entries falls back to the second entry.
        If LayoutIndex < cmbLayout.Items.Count And LayoutIndex >= 0 Then
            cmbLayout.SelectedIndex = LayoutIndex
        Else : cmbLayout.SelectedIndex = 1
        End If

        Call PopulateLayoutGrid(LayoutRow)

        _isLandscape = False
    End Sub

    Public Sub LoadLayoutList(ByRef layoutRow As Short) 'Carica Layout
        With cmbLayout
            ' The list is cleared first, so repeated calls replace the nine entries instead of
            ' appending duplicates.
            .Items.Clear()
            .Items.Add(StringTable.GetString2(179154))
            .Items.Add(StringTable.GetString2(179186))
            .Items.Add(StringTable.GetString2(179226))
            .Items.Add(StringTable.GetString2(179268))
            .Items.Add(StringTable.GetString2(179340))
            .Items.Add(StringTable.GetString2(179398))
            .Items.Add(StringTable.GetString2(179464))
            .Items.Add(StringTable.GetString2(179532))
            .Items.Add(StringTable.GetString2(179622))
        End With
        ' Nine entries are added; a LayoutIndex outside them leaves the selection to the caller.
        If LayoutIndex < cmbLayout.Items.Count And LayoutIndex >= 0 Then cmbLayout.SelectedIndex = LayoutIndex
    End Sub

End Class
End Namespace
