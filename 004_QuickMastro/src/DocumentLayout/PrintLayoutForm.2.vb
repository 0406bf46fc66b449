' Lets the user switch between the standard print layout and a spreadsheet-style mode, and copies
' layout records inside a table. The constructor picks the data file path from how the application
' directory name ends, builds the combo list text and deletes a leftover file. Ticking chkXLS_FT
' turns the manual layout controls on or off, then CommitLayoutChanges writes the choice into the
' current record, refreshes the grid and saves. CopyLayoutBlock works separately: it copies a
' block of 200 records to the position found by seeking a layout key.
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports Connections
Imports Data
Imports QuickMastro.MsgBoxOverrides
Imports Resources2.StringTable
Imports SessionState

Namespace DocumentLayout
Partial Friend Class PrintLayoutForm
    Inherits Form

#Region "GUI"

    ''' <summary>
    ''' Visual Basic array bounds are inclusive upper limits, so this holds 201 by 11 elements.
    ''' </summary>
    Private _gridData(200, 10) As Object

    Public LayoutIndex As Short = 1

    Private _dataFilePath As String = ""
    Private _isDirty As Boolean = False

    Friend WithEvents GroupBoxDestra As GroupBox

    Public Sub New()
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        FitToScreen()

        ' This default path is replaced only when the directory ends with one of the two suffixes.
        ' The directory is upper-cased before the test, so only upper-case suffixes can ever
        ' match.
        _dataFilePath = My.Application.Info.DirectoryPath & GetString2(172470)
        If (My.Application.Info.DirectoryPath.ToUpper.EndsWith(GetString2(172498))) Then
            _dataFilePath = My.Application.Info.DirectoryPath & GetString2(172532)
        ElseIf (My.Application.Info.DirectoryPath.ToUpper.EndsWith(GetString2(172570))) Then
            _dataFilePath = My.Application.Info.DirectoryPath & GetString2(172580)
        End If

        _isDirty2 = True

        ' String += concatenates, so the order of these eleven lines fixes the order of the items
        ' in the resulting text.
        _comboListItems += GetString2(172624)
        _comboListItems += GetString2(172640)
        _comboListItems += GetString2(172686)
        _comboListItems += GetString2(172716)
        _comboListItems += GetString2(172738)
        _comboListItems += GetString2(172756)
        _comboListItems += GetString2(172774)
        _comboListItems += GetString2(172794)
        _comboListItems += GetString2(172814)
        _comboListItems += GetString2(172850)
        _comboListItems += GetString2(172884)

        ' CommitLayoutChanges works on record BaseIndex, so this makes it use record 1.
        BaseIndex = 1
        _isLandscape = False

        Dim Path As String
        ' The file is named from the license owner plus a suffix. Kill raises an error if the
        ' delete fails.
        Path = AppState.LicenseOwner & GetString2(172906)
        If IO.File.Exists(Path) Then Kill(Path)
    End Sub

    ''' <summary>
    ''' Overwrites the records after a seek position with copies of records sourceOffset+1 to
    ''' sourceOffset+200. layoutType 0 to 3 chooses the seek key. Any other value leaves key as
    ''' Nothing unless the spreadsheet option is ticked.
    ''' </summary>
    Public Sub CopyLayoutBlock(ByVal sourceOffset As Integer, ByVal layoutType As Short)
        Dim field10, field9, field8, field7, field6, field5, field4, field3, field2, field1 As String
        Dim z As Integer
        Dim targetOffset As Integer = 0
        Dim key As String = Nothing

        Select Case layoutType
            Case 0
                key = GetString2(54278)
            Case 1
                key = GetString2(180934)
            Case 2
                key = GetString2(180944)
            Case 3
                key = GetString2(180954)
        End Select

        ' In spreadsheet mode the key is a prefix plus the one-based layout number, so a
        ' layoutType of 2 gives the prefix followed by "3".
        If chkXLS_FT.Checked Then key = GetString2(180964) & Trim(CStr(layoutType + 1))

        Call BatchRunner.OpenReportExtraColumnAKTable(GetString2(70), True)

        ' The whole source block must exist. For example, a sourceOffset of 400 needs at least 600
        ' records.
        If sx_RecCount() < sourceOffset + 200 Then
            sx_Close()
            MsgBox(GetString2(180978), vbCritical, GetString2(1720))
        Else
            sx_SetOrder(sx_TagArea(GetString2(30080)))
            ' If the seek fails, targetOffset stays 0 and writing starts at record 1. If the key
            ' is found at record 51, the writes go to records 51 through 250, so the found record
            ' is overwritten first.
            If sx_Seek(key & GetString2(67118)) <> 0 Then targetOffset = sx_RecNo() - 1
            sx_CloseIndexes()

            ' Source and target are in the same table. Each field is read into a local before the
            ' pointer moves, because sx_Go changes the current record.
            For z = 1 To 200
                sx_Go(z + sourceOffset)
                ' An early exit closes every area but leaves the records already committed in
                ' earlier passes.
                If sx_Eof() <> 0 Then
                    sx_CloseAll()
                    MsgBox(GetString2(172960), vbCritical, GetString2(1720))
                    Return
                End If

                field1 = sx_GetString(GetString2(172992)).Trim()
                field2 = sx_GetString(GetString2(173004)).Trim()
                field3 = sx_GetString(GetString2(173014)).Trim()
                field4 = sx_GetString(GetString2(173024)).Trim()
                field5 = sx_GetString(GetString2(173034)).Trim()
                field6 = sx_GetString(GetString2(173050)).Trim()
                field7 = sx_GetString(GetString2(173074)).Trim()
                field8 = sx_GetString(GetString2(173094)).Trim()
                field9 = sx_GetString(GetString2(173110)).Trim()
                field10 = sx_GetString(GetString2(173134)).Trim()
                Dim field11 As Object = sx_GetString(GetString2(173154)).Trim()

                sx_Go(targetOffset + z)
                ' A target beyond the last record is appended, so the table grows when the copy
                ' runs past its end.
                If sx_Eof() <> 0 Then sx_AppendBlank()

                sx_Replace(GetString2(172992), 1024, ByteConverter.ToDefaultBytes(field1))
                sx_Replace(GetString2(173004), 1024, ByteConverter.ToDefaultBytes(field2))
                sx_Replace(GetString2(173014), 1024, ByteConverter.ToDefaultBytes(field3))
                sx_Replace(GetString2(173024), 1024, ByteConverter.ToDefaultBytes(field4))
                sx_Replace(GetString2(173034), 1024, ByteConverter.ToDefaultBytes(field5))
                sx_Replace(GetString2(173050), 1024, ByteConverter.ToDefaultBytes(field6))
                sx_Replace(GetString2(173174), 1024, ByteConverter.ToDefaultBytes(field7))
                sx_Replace(GetString2(173094), 1024, ByteConverter.ToDefaultBytes(field8))
                sx_Replace(GetString2(173110), 1024, ByteConverter.ToDefaultBytes(field9))
                sx_Replace(GetString2(173194), 1024, ByteConverter.ToDefaultBytes(field10))
                sx_Replace(GetString2(173154), 1024, ByteConverter.ToDefaultBytes(CStr(field11)))
                ' Each record is committed on its own, one commit for every pass of the loop.
                sx_Commit()
            Next

            sx_Close()
            LicenseVerifier.RunProcess(AppState.ButtonDetailsText, False, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Runs when chkXLS_FT changes. Changes made while the form is hidden or in landscape mode,
    ''' such as during setup, write nothing to the table.
    ''' </summary>
    Private Sub OnFormVisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkXLS_FT.CheckStateChanged
        Dim ContaItems As Short

        ContaItems = BaseIndex - 1

        If Not _isLandscape Then
            If Me.Visible Then

                If chkXLS_FT.Checked Then
                    DisableLayoutControls()
                Else
                    EnableLayoutControls()
                End If
                CommitLayoutChanges()
            End If
        End If
    End Sub

    Private Sub EnableLayoutControls()
        cmdSetLayout.Enabled = True
        cmbLayout.Enabled = True
        cmdLogo.Enabled = True
        cmdSfondo.Enabled = True
        cmdPaint.Enabled = True
        FrameScixsaVikpida.Visible = True
        cmdXLS_FT.BackColor = Color.White
        cmdImportCoord.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' This is the exact reverse of EnableLayoutControls. Any control added to one must be added to
    ''' the other.
    ''' </summary>
    Private Sub DisableLayoutControls()
        cmdLogo.Enabled = False
        cmdSfondo.Enabled = False
        cmbLayout.Enabled = False
        cmdSetLayout.Enabled = False
        cmdPaint.Enabled = False
        FrameScixsaVikpida.Visible = False
        cmdXLS_FT.BackColor = ColorTranslator.FromOle(&HC0FFFF)
        cmdImportCoord.BackColor = ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub OnLayoutSelectionChanged(sender As Object, e As EventArgs) Handles cmbLayout.SelectedIndexChanged
        Dim Layout As String
        Dim CoordinateLayout(10) As String

        CType(flexLayout, Control).Visible = False

        Select Case cmbLayout.SelectedIndex
            Case 0
                Layout = AppState.ClientCode & AppState.ClientRegion & GetString2(173214)
            Case 1
                Layout = AppState.ClientCode & AppState.ClientRegion & GetString2(173262)
            Case 2
                Layout = AppState.ClientCode & AppState.ClientRegion & GetString2(173294)
            Case 3
                Layout = AppState.ClientCode & AppState.ClientRegion & GetString2(173344)
            Case 4
                Layout = AppState.ClientCode & AppState.ClientRegion & GetString2(173374)
            Case 5
                Layout = AppState.ClientCode & AppState.ClientRegion & GetString2(173374)
            Case 6
                Layout = AppState.ClientCode & AppState.ClientRegion & GetString2(173374)
            Case 7
                Layout = AppState.ClientCode & AppState.ClientRegion & GetString2(173374)
            Case 8
                Layout = AppState.ClientCode & AppState.ClientRegion & GetString2(173402)
        End Select
    End Sub

    ''' <summary>
    ''' Stores the spreadsheet flag in record BaseIndex of the table: "0" when ticked, an empty
    ''' value when not. It then updates the export state, rebuilds the grid, saves and tells the
    ''' user which mode is now active.
    ''' </summary>
    Private Sub CommitLayoutChanges()
        Dim sTmp As String
        Dim P6 As Integer
        Dim ContaItems As Short
        ContaItems = BaseIndex - 1

        Call BatchRunner.OpenReportExtraColumnAGTable(GetString2(70), True)

        ' ContaItems + 1 equals BaseIndex, so this is record 1 by default.
        sx_Go(ContaItems + 1)

        If chkXLS_FT.Checked Then
            cmdImportCoord.BackColor = ColorTranslator.FromOle(&HC0FFFF)
            P6 = 0
            ' The Integer is converted implicitly to the string "0".
            sTmp = P6
            sx_Replace(GetString2(181266), 1024, ByteConverter.ToDefaultBytes(sTmp))
        Else
            sx_Replace(GetString2(181266), 1024, ByteConverter.ToDefaultBytes(""))
        End If

        'Save
        sx_Commit()
        'Close
        sx_Close()

        ExportMode = ContaItems
        ExportStatus = GetString2(54278)

        ' Runs only after the table has been committed and closed.
        PopulateLayoutGrid(ContaItems)

        cmdSalva()

        If chkXLS_FT.Checked Then
            MsgBox(GetString2(173458), vbInformation, GetString2(1720))
        Else
            MsgBox(GetString2(173668), vbInformation, GetString2(1720))
        End If
    End Sub

#End Region

End Class
End Namespace
