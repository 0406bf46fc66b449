' Keeps a list of annotations in a record file, reached through the sx_ cursor functions, and lets
' the user add, delete, bulk-remove, empty and import entries. Each method that writes to the file
' opens it the same way: when UnitOfMeasure matches a table string, or characters 3–4 of
' ContextCode differ from ClientNote, it opens a per-client file whose name is built from AppState
' values plus those two characters; otherwise it locates an already open tag area. After deleting,
' the handlers pack and close the file and then call LoadAnnotations(-1) to rebuild
' FlexListAnnote. Adding puts the form into an edit mode, and the save handler leaves that mode
' only when SaveAnnotations succeeds.
Imports Apollo.ApolloAPI
Imports System.Math
Imports AmountTools
Imports ApolloFormatting
Imports ControlTheming
Imports Data
Imports DataMaintenance
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace FixedAssetAnnotations
    Partial Friend Class AnnotationForm
        Inherits System.Windows.Forms.Form

        Public WithEvents PdfButton As System.Windows.Forms.Button

        ''' <summary>
        ''' Characters 3–4 of this code decide which file the write methods open and also end the
        ''' per-client file name; while it is empty, Mid returns "" for them.
        ''' </summary>
        Public ContextCode As String = ""
        Private _importedLines(10000) As String

        '-----------------------------------------------------------------------------------------------------

        Public Sub New()
            MyBase.New()
            InitializeComponent()

            AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)
            ' Page numbering starts switched on, with the default text taken from the string
            ' table.
            txtNumPag.Text = StringTable.GetString2(16796)
            chkNumPagina.Checked = True

            'L'anno è la seconda parte della data
            txtAnno.Text = Mid(AppState.CurrentDateTimeText, 7, 4)
            ' The form and the detail panel start hidden; the panel appears only when the user
            ' adds an entry.
            IsSelected = True
            CloseConfirmed = True
            Me.Visible = False
            frmDetails.Visible = False
            ' The list is filled with three entries and the first is selected;
            ' OnAnnotationTypeChanged reads this index to choose the date label.
            With cmbTipoAnnotazione
                cmbTipoAnnotazione.Items.Clear()
                .Items.Add(StringTable.GetString2(259532))
                .Items.Add(StringTable.GetString2(597668))
                .Items.Add(StringTable.GetString2(597718))
                .SelectedIndex = 0
            End With

        End Sub


        ''' <summary>
        ''' Sizes the form, loads the list, then tries to select the row whose first column equals
        ''' the trimmed SearchText; if no row matches, it scrolls to row 1 instead.
        ''' </summary>
        Private Sub Annotazioni_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
            ResizeToScreen()

            Dim row_sel As Integer
            Dim searchKey As String
            searchKey = Trim(SearchText)
            ' A default description is set first, so it stays in place when the search finds
            ' nothing.
            Description = StringTable.GetString2(30560)
            LoadAnnotations(-1)
            row_sel = 0
            If searchKey <> "" Then
                ' FindRow may return a row that is not an exact match, so the trimmed cell text is
                ' compared again and a mismatch resets row_sel to 0; only results above 0 count as
                ' found.
                row_sel = FlexListAnnote.FindRow(searchKey, -1, 0, False, False)
                If row_sel > 0 Then
                    FlexListAnnote.Row = row_sel
                    FlexListAnnote.Col = 0
                    If Trim(FlexListAnnote.Text) <> searchKey Then row_sel = 0
                End If
            End If

            If row_sel > 0 Then
                FlexListAnnote.Row = row_sel
                FlexListAnnote.Col = 0
                ' A matching row overwrites SearchText and Description with its columns 0 and 1.
                SearchText = FlexListAnnote.Text
                FlexListAnnote.Col = 1
                Description = FlexListAnnote.Text
                FlexListAnnote.ShowCell(row_sel, 0)
            Else
                FlexListAnnote.ShowCell(1, 0)
            End If
            FlexListAnnote.Visible = True

        End Sub


        ''' <summary>
        ''' The form takes the full height of the main screen minus 60 and its width, capped at
        ''' 1600, e.g. a 1920-wide screen gives a 1600-wide form; it is then positioned at 0,0.
        ''' </summary>
        Public Sub ResizeToScreen()

            'setto le dimensioni del form
            Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
            Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
            If Me.Width > 1600 Then
                Me.Width = 1600
            End If

            Dim rect As System.Drawing.Rectangle
            rect = AppUtilities.PositionForm(Me, 0, 0, True)

        End Sub


        ''' <summary>
        ''' Changing the annotation type only refreshes the state of the import buttons.
        ''' </summary>
        Private Sub HandleRefreshClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbTipoAnnotazione.SelectedIndexChanged
            RefreshImportButtons()

        End Sub


        ''' <summary>
        ''' After confirmation, scans every record by record number and deletes those that match the
        ''' marker pattern written by ImportCespitiAnnotations: code equal to CurrencySymbol, a
        ''' fixed string in one field, and the same amount in all four amount fields.
        ''' </summary>
        Private Sub DeleteMatchingRecords(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAnnullaBilancio.Click

            If MsgBoxOverrides.MsgBox(StringTable.GetString2(597754), MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, StringTable.GetString2(43366)) = MsgBoxResult.Ok Then
                Dim Saldo1V As Decimal
                Dim CtrpV As Decimal
                Dim Saldo2V As Decimal
                Dim DeviV As String
                Dim CausaV As Decimal
                Dim DarV As String
                Dim IvaV As String
                Dim DescV As String
                Dim CodV As String
                Dim iVa As Integer
                Dim stringaIntero As String

                'apre il DBF dei Movimenti in scrittura
                If AppState.UnitOfMeasure = StringTable.GetString2(360) Or (Mid(ContextCode, 3, 2) <> AppState.ClientNote) Then
                    stringaIntero = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonCreateText + Mid(ContextCode, 3, 2)
                    BatchRunner.SecondCursor4 = CShort(BatchRunner.TryOpenUniqueFile(stringaIntero, StringTable.GetString2(70), StringTable.GetString2(396)))
                    sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                Else
                    BatchRunner.LocateTagArea(StringTable.GetString2(70), True)
                End If

                iVa = 1
                ' Records are visited by number from 1 until Eof. Deleted records are only marked
                ' until sx_Pack runs, so the numbering does not shift while the loop deletes.
                Do
                    sx_Go(iVa)
                    If sx_Eof() <> 0 Then
                        Exit Do
                    End If

                    CodV = sx_GetString(StringTable.GetString2(258972)).Trim()
                    DescV = sx_GetString(StringTable.GetString2(29664))
                    IvaV = sx_GetString(StringTable.GetString2(240000))
                    DarV = sx_GetString(StringTable.GetString2(258990))
                    ' Three amounts are rounded to 2 decimals but Saldo2V is not, so a record
                    ' matches only if that field already has at most two decimals. For example,
                    ' 7.125 in all four fields rounds differently from 7.125 and is kept.
                    CausaV = CDec(Round(sx_GetDouble(StringTable.GetString2(259002)), 2))
                    DeviV = sx_GetString(StringTable.GetString2(79066)).Trim()
                    Saldo2V = CDec(sx_GetDouble(StringTable.GetString2(259020)))
                    CtrpV = CDec(Round(sx_GetDouble(StringTable.GetString2(259030)), 2))
                    Saldo1V = CDec(Round(sx_GetDouble(StringTable.GetString2(259046)), 2))
                    If CodV = AppState.CurrencySymbol And _
                        IvaV = StringTable.GetString2(259258) And _
                        CausaV = Saldo2V And _
                        CausaV = CtrpV And _
                        CausaV = Saldo1V Then
                        sx_Delete()
                        sx_Commit()
                    End If

                    iVa = iVa + 1
                Loop

                ' Packing removes the marked records from the file before it is closed.
                sx_Pack()
                sx_Close()

                ' The grid is cut to its header row before the list is reloaded.
                FlexListAnnote.RowCount = 1

                LoadAnnotations(-1)

                MsgBoxOverrides.MsgBox(StringTable.GetString2(108348), MsgBoxStyle.Information, StringTable.GetString2(1720))

            End If

        End Sub


        ''' <summary>
        ''' Deletes the record whose key is in column 2 of the selected grid row; with no current
        ''' cell, it shows a message and stops.
        ''' </summary>
        Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
            Dim stringaIntero As String

            If FlexListAnnote.CurrentCell Is Nothing Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(463456), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Exit Sub
            End If

            Dim currentRow As Integer
            Dim valoreCNTR As String

            currentRow = FlexListAnnote.CurrentCell.RowIndex

            If MsgBoxOverrides.MsgBox(StringTable.GetString2(197948), MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, StringTable.GetString2(43366)) = MsgBoxResult.Ok Then

                valoreCNTR = FlexListAnnote.get_TextMatrix(currentRow, 2)

                ' A blank key shows a message and does not open the file, but the grid is still
                ' reloaded.
                If Trim(valoreCNTR) = "" Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(597902), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Else

                    'apre il DBF dei Movimenti in scrittura
                    If AppState.UnitOfMeasure = StringTable.GetString2(360) Or (Mid(ContextCode, 3, 2) <> AppState.ClientNote) Then
                        stringaIntero = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonCreateText + Mid(ContextCode, 3, 2)
                        BatchRunner.SecondCursor4 = CShort(BatchRunner.TryOpenUniqueFile(stringaIntero, StringTable.GetString2(70), StringTable.GetString2(396)))
                        sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                    Else
                        BatchRunner.LocateTagArea(StringTable.GetString2(70), True)
                    End If

                    ' The seek uses whichever order is active after the open step; if the key is
                    ' not found, nothing is deleted, but the file is still packed and closed.
                    If sx_Seek(valoreCNTR) Then
                        sx_Delete()
                        sx_Commit()
                    End If

                    'chiude il DBF dei Movimenti
                    sx_Pack()
                    sx_Close()
                End If
                FlexListAnnote.RowCount = 0

                LoadAnnotations(-1)

            End If

        End Sub


        Private Sub ReloadList()
            LoadAnnotations(-1)
        End Sub


        ''' <summary>
        ''' When the stored value equals a given table string, only a message is shown. Otherwise,
        ''' after a Yes, records are imported only if BuildDepreciationReport returns True; the type
        ''' then goes back to the first entry and the buttons are refreshed.
        ''' </summary>
        Private Sub GenerateAnnotations(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdImportStatoPatrimoniale.Click
            Dim result As String
            result = DatabaseMaintenance.ReadStoredValue()

            If result = StringTable.GetString2(106) Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(598116), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Else
                If MsgBoxOverrides.MsgBox(StringTable.GetString2(598780), MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                    If BuildDepreciationReport() Then
                        ImportCespitiAnnotations()
                        cmbTipoAnnotazione.SelectedIndex = 0
                        RefreshImportButtons()
                    End If
                End If
            End If

        End Sub


        ''' <summary>
        ''' Appends one record for each row of FlexIniCespiti whose column 0 is not blank, numbering
        ''' the new records after the last one in the file.
        ''' </summary>
        Private Sub ImportCespitiAnnotations()

            Dim stringaIntero As String

            'apre il DBF dei Movimenti in scrittura
            If AppState.UnitOfMeasure = StringTable.GetString2(360) Or (Mid(ContextCode, 3, 2) <> AppState.ClientNote) Then
                stringaIntero = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonCreateText + Mid(ContextCode, 3, 2)
                BatchRunner.SecondCursor4 = CShort(BatchRunner.TryOpenUniqueFile(stringaIntero, StringTable.GetString2(70), StringTable.GetString2(396)))
                sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
            Else
                BatchRunner.LocateTagArea(StringTable.GetString2(70), True)
            End If

            ' The last record under the active order provides the last annotation number, e.g.
            ' "41" makes the first new record 42; Val turns text that is not numeric into 0, so
            ' the numbering restarts at 1.
            sx_GoBottom()
            Dim ContaRighe As Integer
            Dim ultimoNumeroAnnotazione As String
            If Not sx_Eof() Then
                ultimoNumeroAnnotazione = sx_GetString(StringTable.GetString2(258990))
                ContaRighe = CInt(Val(ultimoNumeroAnnotazione) + 1)
            End If

            With FlexIniCespiti
                Dim iVa As Integer
                Dim row_CesAni As Integer

                If .RowCount > 0 Then
                    row_CesAni = 0
                    For iVa = 0 To .RowCount - 1
                        If Trim(.get_TextMatrix(iVa, 0)) <> "" Then
                            row_CesAni = row_CesAni + 1

                            Dim valore_causale As String

                            valore_causale = AppState.CurrencySymbol
                            Dim valore_descrizione As String
                            valore_descrizione = StringTable.GetString2(598860)
                            Dim valore_codice As String
                            valore_codice = Trim(.get_TextMatrix(iVa, 0))
                            Dim CDx5 As String

                            If valore_codice <> "" Then

                                Dim CAminMR As Decimal

                                ' The column 1 text is parsed as an amount and written to all four
                                ' amount fields, and DeleteMatchingRecords relies on this equality
                                ' to find imported records.
                                CAminMR = Formatting.AmountFormatter.ParseAmount(.get_TextMatrix(iVa, 1))

                                ' The running number is formatted with a format string from the
                                ' string table before it is stored as text.
                                CDx5 = ContaRighe.ToString(StringTable.GetString2(486))
                                sx_AppendBlank()
                                Call sx_Replace(StringTable.GetString2(258972), 1024, ByteConverter.ToDefaultBytes(valore_causale))
                                Call sx_Replace(StringTable.GetString2(258990), 1024, ByteConverter.ToDefaultBytes(CDx5))
                                Call sx_Replace(StringTable.GetString2(29664), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(598860)))
                                Call sx_Replace(StringTable.GetString2(79066), 1024, ByteConverter.ToDefaultBytes(valore_codice))
                                Call sx_Replace(StringTable.GetString2(240000), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(259258)))
                                Call sx_PutDouble(StringTable.GetString2(259002), System.Convert.ToDouble(CAminMR))
                                Call sx_PutDouble(StringTable.GetString2(259020), System.Convert.ToDouble(CAminMR))
                                Call sx_PutDouble(StringTable.GetString2(259030), System.Convert.ToDouble(CAminMR))
                                Call sx_PutDouble(StringTable.GetString2(259046), System.Convert.ToDouble(CAminMR))
                                ' Each record is committed right after its fields are filled, and
                                ' only then is the counter increased.
                                sx_Commit()

                                ContaRighe = ContaRighe + 1

                            End If
                        End If
                    Next
                End If
            End With
            sx_CloseAll()
        End Sub


        ''' <summary>
        ''' After a Yes, empties the whole file with sx_Zap. It always uses the already open tag
        ''' area and never opens the per-client file.
        ''' </summary>
        Private Sub ClearAllAnnotations(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReset.Click

            If MsgBoxOverrides.MsgBox(StringTable.GetString2(598868), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                BatchRunner.LocateTagArea(StringTable.GetString2(70), True)
                'svuota il file
                sx_Zap()
                sx_Close()
                RefreshImportButtons()
            End If

        End Sub


        ''' <summary>
        ''' Controls are enabled again only when SaveAnnotations returns True; otherwise the detail
        ''' panel stays open so the entry can be corrected.
        ''' </summary>
        Private Sub RestoreControlsState(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
            If SaveAnnotations() Then
                frmDetails.Visible = False
                cmdAdd.Enabled = True
                cmdModify.Enabled = True
                cmdExit.Enabled = True
                cmdPrint.Enabled = True
                cmdDelete.Enabled = True
                FlexListAnnote.Enabled = True
                cmdImportCespiti.Enabled = True
                cmbTipoAnnotazione.Enabled = True
            End If

        End Sub


        ''' <summary>
        ''' Types 0 and 1 share one date label and type 2 has its own. The current date is filled
        ''' in, and the list, type selector and every action button except save are disabled while
        ''' editing.
        ''' </summary>
        Private Sub OnAnnotationTypeChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
            Dim pTipo As Integer

            pTipo = cmbTipoAnnotazione.SelectedIndex

            Select Case pTipo

                Case 0, 1
                    lblData.Text = StringTable.GetString2(598966)
                Case 2
                    lblData.Text = StringTable.GetString2(599002)

            End Select

            txtDataReg.Text = AppState.CurrentDateTimeText

            cmbTipoAnnotazione.Enabled = False

            txtDataReg.Text = AppState.CurrentDateTimeText
            cmdImportCespiti.Enabled = False
            cmdPrint.Enabled = False

            frmDetails.Visible = True
            ' The dirty flag is cleared and the appending flag is set, so this edit starts as a
            ' new, unchanged entry.
            _isDirty = False
            cmdAdd.Enabled = False
            cmdModify.Enabled = False
            cmdExit.Enabled = False
            cmdDelete.Enabled = False
            _isAppending = True
            FlexListAnnote.Enabled = False

            ' The entry grid is configured before focus moves to it.
            ConfigureGrid()

            FlexAnnote.Focus()

        End Sub
    End Class
End Namespace
