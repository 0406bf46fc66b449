' Loads and saves a document type's print layout settings, stored in one record of an Apollo
' table, and sizes the form to the main screen. InitializeForm fills the layout combo box first,
' then LoadSettings reads the record and closes the table, and then LoadLayout runs. SaveSettings
' writes the same fields back, committing before it closes the table. Both load and save derive
' the record from _currentIndex minus one plus five, so they must stay in step.
' _isBackgroundEnabled is True only while InitializeForm runs.
Imports Apollo
Imports ApolloFormatting
Imports CodeValues
Imports ControlTheming
Imports Data
Imports SessionState

Namespace LayoutDesigner
Partial Friend Class PrintLayoutForm
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Reads record a+5 of the table opened with an empty argument, so a=0 reads record 5. The
    ''' layout value passes through AppState.RecentFiles(a+1) as text before it is parsed into
    ''' LayoutIndex.
    ''' </summary>
    Private Sub LoadSettings(ByRef a As Short)

        BatchRunner.OpenReportExtraColumnAGTable("", True)
        ApolloAPI.sx_Go(a + 5)

        '-------------------------------------------------------------------------------------------
        AppState.RecentFiles(a + 1) = CStr(ApolloAPI.sx_GetDouble("Layout"))
        ' CShort parses the text of the double, so a stored 3 gives LayoutIndex 3.
        LayoutIndex = CShort(AppState.RecentFiles(a + 1))
        ' Stored values outside the combo box entries fall back to the first layout.
        If LayoutIndex < 0 Or LayoutIndex >= cmbLayout.Items.Count Then LayoutIndex = 0
        cmbLayout.SelectedIndex = LayoutIndex

        txtTipoDocumento.Text = ApolloAPI.sx_GetString("TipoDocumento").Trim
        ' Str puts a leading space before positive numbers, so a margin of 10 shows as " 10"; Val
        ' in SaveSettings reads it back as 10.
        txtMargSx.Text = Str(ApolloAPI.sx_GetDouble("SXStampaPunta"))
        txtMargTop.Text = Str(ApolloAPI.sx_GetDouble("TopStampaPunta"))

        ' DecodeField undoes the EncodeField applied when SaveSettings writes these fields.
        txtIntestazione1.Text = DataHelper.DecodeField(ApolloAPI.sx_GetString("Intestazione1"))
        txtIntestazione2.Text = DataHelper.DecodeField(ApolloAPI.sx_GetString("Intestazione2"))
        txtIntestazione3.Text = DataHelper.DecodeField(ApolloAPI.sx_GetString("Intestazione3"))
        txtIntestazione4.Text = DataHelper.DecodeField(ApolloAPI.sx_GetString("Intestazione4"))
        txtIntestazione5.Text = DataHelper.DecodeField(ApolloAPI.sx_GetString("Intestazione5"))
        txtIntestazione6.Text = DataHelper.DecodeField(ApolloAPI.sx_GetString("Intestazione6"))

        txtBottom1.Text = DataHelper.DecodeField(ApolloAPI.sx_GetString("Piede1"))
        txtBottom2.Text = DataHelper.DecodeField(ApolloAPI.sx_GetString("Piede2"))
        txtBottom3.Text = DataHelper.DecodeField(ApolloAPI.sx_GetString("Piede3"))

        ' A field holding only spaces becomes empty; any other text is left as read.
        If Trim(txtIntestazione1.Text) = "" Then txtIntestazione1.Text = Trim(txtIntestazione1.Text)
        If Trim(txtIntestazione2.Text) = "" Then txtIntestazione2.Text = Trim(txtIntestazione2.Text)
        If Trim(txtIntestazione3.Text) = "" Then txtIntestazione3.Text = Trim(txtIntestazione3.Text)
        If Trim(txtIntestazione4.Text) = "" Then txtIntestazione4.Text = Trim(txtIntestazione4.Text)
        If Trim(txtIntestazione5.Text) = "" Then txtIntestazione5.Text = Trim(txtIntestazione5.Text)
        If Trim(txtIntestazione6.Text) = "" Then txtIntestazione6.Text = Trim(txtIntestazione6.Text)

        If Trim(txtBottom1.Text) = "" Then txtBottom1.Text = Trim(txtBottom1.Text)
        If Trim(txtBottom2.Text) = "" Then txtBottom2.Text = Trim(txtBottom2.Text)
        If Trim(txtBottom3.Text) = "" Then txtBottom3.Text = Trim(txtBottom3.Text)

        ' Every field must be read before sx_Close below, so TipoMODELLO is taken now and tested
        ' after the close.
        Dim appoString As String = ApolloAPI.sx_GetString("TipoMODELLO").Trim

        ApolloAPI.sx_Close()

        ' An empty value clears the check box; a value under 5 sets it. A value of 5 or more
        ' leaves the current state, so "3" checks it and "7" changes nothing. Text with no leading
        ' number gives Val 0 and checks it.
        If appoString = "" Then
            XlsFtCheckBox.CheckState = CheckState.Unchecked
        Else
            If Val(appoString) < 5 Then
                XlsFtCheckBox.CheckState = CheckState.Checked
            End If
        End If

        ' When checked, the logo, background, paint and layout controls are disabled and the frame
        ' is hidden; otherwise all of them are available.
        If XlsFtCheckBox.Checked Then
            cmdLogo.Enabled = False
            cmdSfondo.Enabled = False
            cmdPaint.Enabled = False
            cmbLayout.Enabled = False
            cmdSetLayout.Enabled = False
            FrameScixsaVikpida.Visible = False
        Else
            cmdSetLayout.Enabled = True
            cmbLayout.Enabled = True
            cmdLogo.Enabled = True
            cmdPaint.Enabled = True
            cmdSfondo.Enabled = True
            FrameScixsaVikpida.Visible = True
        End If

    End Sub
	
    ''' <summary>
    ''' Opens one of four tables chosen by _currentIndex and reads the last record's Codice. It then
    ''' writes the form's fields into the settings record, record _currentIndex+4, and returns True
    ''' once the commit and close have run.
    ''' </summary>
    Private Function SaveSettings() As Boolean

        Dim nretorno As Boolean
        Dim lngConta As Integer
        Dim i As Short

        ' Same offset as InitializeForm, so _currentIndex 2 writes record 6, the record
        ' LoadSettings read.
        i = _currentIndex - 1
        nretorno = False  ' lo metto subito in caso ci sia qualcosa che mi fa uscire prima del previsto

        Select Case i + 1
            Case 1
                BatchRunner.OpenReportExtraColumnADTable("", True)
            Case 2
                BatchRunner.AcquireOrderLock("")
            Case 3
                BatchRunner.OpenReportExtraColumnAPTable("", True)
            Case 4
                BatchRunner.RunScanSequence("", True)
        End Select

        ApolloAPI.sx_GoBottom()
        ' An empty table gives 0; otherwise the trimmed Codice is parsed, so " 12 " gives 12.
        If ApolloAPI.sx_RecCount() = 0 Then
            lngConta = 0
        Else
            lngConta = CInt(Val(ApolloAPI.sx_GetString("Codice").Trim))
        End If
        ApolloAPI.sx_Close()

        ' Reopens the settings table read by LoadSettings, this time with a string-table argument
        ' rather than an empty one.
        BatchRunner.OpenReportExtraColumnAGTable(Resources2.StringTable.GetString2(70), True)

        ApolloAPI.sx_Go(i + 5)
        ' Stored as a double, which LoadSettings reads back with sx_GetDouble.
        ApolloAPI.sx_PutDouble("Layout", LayoutIndex)

        '-------------------------------------------------------------------------------------------
        ApolloAPI.sx_Replace("TipoDocumento", 1024, ByteConverter.ToDefaultBytes(txtTipoDocumento.Text))
        ' Text is encoded, converted to bytes and written with a length argument of 1024.
        ApolloAPI.sx_Replace("Intestazione1", 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtIntestazione1.Text)))
        ApolloAPI.sx_Replace("Intestazione2", 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtIntestazione2.Text)))
        ApolloAPI.sx_Replace("Intestazione3", 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtIntestazione3.Text)))
        ApolloAPI.sx_Replace("Intestazione4", 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtIntestazione4.Text)))
        ApolloAPI.sx_Replace("Intestazione5", 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtIntestazione5.Text)))
        ApolloAPI.sx_Replace("Intestazione6", 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtIntestazione6.Text)))

        ApolloAPI.sx_Replace("Piede1", 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtBottom1.Text)))
        ApolloAPI.sx_Replace("Piede2", 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtBottom2.Text)))
        ApolloAPI.sx_Replace("Piede3", 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtBottom3.Text)))

        ' Val reads only the leading number, so text that is not numeric is saved as 0.
        ApolloAPI.sx_PutDouble("SXStampaPunta", Val(txtMargSx.Text))
        ApolloAPI.sx_PutDouble("TopStampaPunta", Val(txtMargTop.Text))

        '---------------------------------------------------------------------------

        ApolloAPI.sx_Commit()

        ' The close comes after the commit, so the changes are written before the table is
        ' released.
        ApolloAPI.sx_Close()

        nretorno = True
        Return nretorno

    End Function
	
    ''' <summary>
    ''' Height is the main screen height less 60, and width is capped at 1600, so a 1920x1080 screen
    ''' gives 1600x1020.
    ''' </summary>
    Public Sub FitToMainScreen()

        '-----------------------------------------------
        Me.Height = AppState.ScreenInfo.pubMainScreen.Bounds.Height - 60
        Me.Width = AppState.ScreenInfo.pubMainScreen.Bounds.Width
        If Me.Width > 1600 Then Me.Width = 1600

        AppUtilities.PositionForm(Me, 0, 0, True)

    End Sub
	
    Private Sub InitializeForm()

        _isBackgroundEnabled = True
        FrameBottoni.Enabled = False
        SSTab1.Visible = True

        Dim i As Short = _currentIndex - 1

        ' The combo box must be filled before LoadSettings, whose range check uses Items.Count; an
        ' empty list would force LayoutIndex to 0.
        FillLayoutOptions(i)
        LoadSettings(i)
        '-----------------------------------------------------------------------------------

        If LayoutIndex < cmbLayout.Items.Count And LayoutIndex >= 0 Then
            cmbLayout.SelectedIndex = LayoutIndex
        Else
            cmbLayout.SelectedIndex = 0
        End If

        LoadLayout(i)

        _isBackgroundEnabled = False

    End Sub
	
    ''' <summary>
    ''' Clears the combo box and adds nine string-table entries, so valid layout indices run from 0
    ''' to 8.
    ''' </summary>
    Private Sub FillLayoutOptions(ByRef a As Short)
        With cmbLayout
            .Items.Clear()               ' First clear the items.
            .Items.Add(Resources2.StringTable.GetString2(179154))
            .Items.Add(Resources2.StringTable.GetString2(179186))
            .Items.Add(Resources2.StringTable.GetString2(179226))
            .Items.Add(Resources2.StringTable.GetString2(179268))
            .Items.Add(Resources2.StringTable.GetString2(179340))
            .Items.Add(Resources2.StringTable.GetString2(179398))
            .Items.Add(Resources2.StringTable.GetString2(179464))
            .Items.Add(Resources2.StringTable.GetString2(179532))
            .Items.Add(Resources2.StringTable.GetString2(179622))
        End With

        ' Out-of-range values leave the cleared list with no selection.
        If LayoutIndex < cmbLayout.Items.Count And LayoutIndex >= 0 Then cmbLayout.SelectedIndex = LayoutIndex

    End Sub

End Class
End Namespace
