' Loads the master record chosen in mskGruppo and mskMastro into the form. It builds a
' three-character key from those two boxes and queries the output text table with it. The group's
' records are listed two per row in GridConti. When the key's own record is found, its type
' (SubjectType) decides which labels, frames and SSTab pages show, and its four reference fields
' are kept for later seeks that fill the CEE_DARE and CEE_AVERE boxes. For the two linkable types,
' the counterpart combo and its parallel arrays are filled. Visibility is set in several passes,
' so later steps override earlier ones, and an unknown key exits early with a message.
Namespace Invoicing2
    Partial Friend Class AccountEntryForm
        Inherits Form

        ''' <summary>
        ''' The only entry point here; callers should expect it to reset control visibility, reopen
        ''' Apollo tables and rebuild the grid and combo on every call, and to return early (leaving
        ''' SSTab hidden) when the master key is not found.
        ''' </summary>
        Public Sub LoadAccountView()

            Dim cedeb, ctdare1, ctavere1 As String
            Dim m As Integer, i As Integer, Mas As Integer, indice As Integer
            Dim k, Cat, TrovatoMastro As Integer
            Dim cod1, des1, tipo1 As String
            Dim ii As Integer, prima As String, mastro As String
            Dim gruppo As String, mastroF As String, condizione As String
            Dim no As Integer
            Dim TrovatoMain As Boolean

            ' Resets the panels to a neutral state before the found record decides what to show;
            ' SSTab stays hidden until it is made visible near the end.
            PanelVIES.Visible = False
            LabelDescriMain.Visible = True
            Me.txtDescriConto.Visible = True
            FrameAbbina.Visible = True
            SSTab.Visible = False

            ' Repaints now so the reset visibility is drawn before the queries below run.
            Me.Refresh()

            ' The grid holds two records per row: columns 0-2 and 3-5 each take code, description
            ' and type, which is why the widths repeat in two groups of three.
            With Me.GridConti
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

                ' Clear empties the 500 rows set here, so no entries from a previous call remain.
                .RowCount = 500
                .Cols = 6
                .Clear()
                .FixedRows = 0
                .FixedCols = 0

                .ColWidth(0) = 60
                .ColWidth(1) = 400
                .ColWidth(2) = 50

                .ColWidth(3) = 60
                .ColWidth(4) = 400
                .ColWidth(5) = 50

                .Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeSize(.Font, 8)
                .ScrollBars = ScrollBars.Vertical

                .ColumnHeadersHeight = 32

            End With

            ' m is the grid row and Mas the column offset (0 or 3) for the next record; prima and
            ' cedeb start empty so the later seeks have a value even when no matching record is
            ' found.
            m = 0
            Mas = 0
            prima = ""
            cedeb = ""
            TrovatoMain = False

            ' gruppo keeps the raw group text for the group-change test in the fill loop; it is
            ' reused later to hold a type filter.
            gruppo = mskGruppo.Text
            ' Key = first character of the group box + first two characters of the master text
            ' followed by the string at 498; it is later compared with the first three characters
            ' of each comboMastro entry.
            mastro = Mid(mskGruppo.Text, 1, 1) &
                Mid(mskMastro.Text & Resources2.StringTable.GetString2(498), 1, 2)
            Global.Data.BatchRunner.OpenReportOutputTextTable("", True)

            ' The query text wraps the key between two fixed strings; the loop below only runs
            ' when sx_QueryRecCount reports at least one record.
            mastroF = Resources2.StringTable.GetString2(
                648478) & mastro & Resources2.StringTable.GetString2(1978)

            TrovatoMastro = Apollo.ApolloAPI.sx_Query(
                mastroF)
            Cat = Apollo.ApolloAPI.sx_QueryRecCount()
            If Cat > 0 Then

                ' Each pass reads the current record, handles it if its code equals the key,
                ' writes it to the grid, then skips; the loop ends on a group change or at end of
                ' file.
                Do While True

                    cod1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79034))
                    des1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79042))
                    tipo1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79050))

                    ' Only the record whose code equals the key drives the form layout; all other
                    ' records only go into the grid.
                    If cod1 = mastro Then

                        TrovatoMain = True

                        ' These fields are copied into form members and also kept in locals: prima
                        ' and cedeb feed the sx_Seek calls for CEE_DARE/CEE_AVERE, and
                        ' ctdare1/ctavere1 feed the abbreviated-code lookups further down.
                        SubjectType = tipo1
                        prima = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(
                            131136))
                        cedeb = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(131148))
                        ctdare1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(
                            254324))
                        ctavere1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(
                            254346))
                        ItemReference = prima
                        ItemValue = cedeb
                        ItemOwner = ctdare1
                        ItemStatus = ctavere1


                        ' The category label starts from the text at 646230 and is replaced by a
                        ' type-specific text when SubjectType matches one of the strings below.
                        Me.lblDeskCat.Text = Resources2.StringTable.GetString2(
                            646230)

                        lblAbbinaMain.Visible = False
                        txtCoAbbiMain.Visible = False
                        txtDeskAbbiMain.Visible = False

                        If SubjectType = Resources2.StringTable.GetString2(342) Then _
                            Me.lblDeskCat.Text = Resources2.StringTable.GetString2(648518)
                        If SubjectType = Resources2.StringTable.GetString2(88) Then _
                            Me.lblDeskCat.Text = Resources2.StringTable.GetString2(648578)
                        If SubjectType = Resources2.StringTable.GetString2(366) Then _
                            Me.lblDeskCat.Text = Resources2.StringTable.GetString2(648634)
                        If SubjectType = Resources2.StringTable.GetString2(94) Then _
                            Me.lblDeskCat.Text = Resources2.StringTable.GetString2(648678)
                        If SubjectType = Resources2.StringTable.GetString2(46) Then _
                            Me.lblDeskCat.Text = Resources2.StringTable.GetString2(
                                646230)
                        ' Types 58 and 330 are the two that show PanelVIES; 330 also shows the
                        ' main match fields and the self-invoice box.
                        If SubjectType = Resources2.StringTable.GetString2(58) Then
                            Me.lblDeskCat.Text = Resources2.StringTable.GetString2(271040)
                            PanelVIES.Visible = True
                        End If

                        chkAutoFattura.Visible = False
                        If SubjectType = Resources2.StringTable.GetString2(330) Then
                            PanelVIES.Visible = True
                            Me.lblDeskCat.Text = Resources2.StringTable.GetString2(
                                270986)
                            lblAbbinaMain.Visible = True
                            txtCoAbbiMain.Visible = True
                            txtDeskAbbiMain.Visible = True
                            chkAutoFattura.Visible = True
                        End If

                        If SubjectType = Resources2.StringTable.GetString2(82) Then _
                            Me.lblDeskCat.Text = Resources2.StringTable.GetString2(648698)

                        ' The prefix is added after every type check, so each label variant
                        ' carries it.
                        Me.lblDeskCat.Text = Resources2.StringTable.GetString2(648760) &
                                                Me.lblDeskCat.Text

                        ' Page 1 is selected for either of the two listed group values or any type
                        ' other than 330 and 58; page 0 only when a 330/58 type sits in another
                        ' group.
                        If mskGruppo.Text = Resources2.StringTable.GetString2(
                                46092) Or
                                mskGruppo.Text = Resources2.StringTable.GetString2(44972) Or
                            (SubjectType <> Resources2.StringTable.GetString2(330) And SubjectType <> Resources2.StringTable.GetString2(58)) _
                            Then

                            SSTab.SelectedIndex = 1
                        Else

                            SSTab.SelectedIndex = 0

                        End If

                        ' The non-deductible and non-recoverable frames show only for the same two
                        ' group values tested above.
                        If mskGruppo.Text = Resources2.StringTable.GetString2(
                                46092) Or mskGruppo.Text = Resources2.StringTable.GetString2(
                                44972) Then
                            FrameIndeducibile.Visible = True
                            FrameIndetraibile.Visible = True
                        Else
                            FrameIndeducibile.Visible = False
                            FrameIndetraibile.Visible = False
                        End If

                        ' Both amortisation frames start hidden; only the branch below for group
                        ' 16796 with type 342 or 88 reopens them, and type 88 adds the fund frame.
                        frameFdoAmm.Visible = False
                        FrameAliqAmm.Visible = False

                        If mskGruppo.Text = Resources2.StringTable.GetString2(
                                46092) Then
                            frameFiscale.Visible = True
                            FrameAliqAmm.Visible = False
                        Else

                            If mskGruppo.Text = Resources2.StringTable.GetString2(
                                    16796) And (
                                SubjectType = Resources2.StringTable.GetString2(342) Or
                                SubjectType = Resources2.StringTable.GetString2(88)) Then

                                frameFiscale.Visible = True
                                FrameAliqAmm.Visible = True
                                If SubjectType = Resources2.StringTable.GetString2(88) Then
                                    frameFdoAmm.Visible = True
                                    FrameAliqAmm.Visible = True
                                End If
                            Else
                                frameFiscale.Visible = False
                            End If

                        End If

                        ' Types 58 and 330 get the wider set of tab pages; every other type falls
                        ' to the Else branch, which leaves only page 640780 shown.
                        If (SubjectType = Resources2.StringTable.GetString2(58) Or
                            SubjectType = Resources2.StringTable.GetString2(330)) Then

                            If SubjectType <> Resources2.StringTable.GetString2(330) And
                                SubjectType <> Resources2.StringTable.GetString2(58) Then

                                HideTabPage(Me.SSTab.TabPages.Item(Resources2.StringTable.GetString2(648786)))
                                ShowTabPage(Me.SSTab.TabPages.Item(
                                                    Resources2.StringTable.GetString2(640780)))
                                HideTabPage(Me.SSTab.TabPages.Item(Resources2.StringTable.GetString2(641800)))
                                HideTabPage(Me.SSTab.TabPages.Item(
                                                 Resources2.StringTable.GetString2(643278)))
                                HideTabPage(Me.SSTab.TabPages.Item(
                                                 Resources2.StringTable.GetString2(644208)))
                                HideTabPage(Me.SSTab.TabPages.Item(Resources2.StringTable.GetString2(644424)))
                                HideTabPage(Me.SSTab.TabPages.Item(
                                                 Resources2.StringTable.GetString2(645096)))

                            Else

                                ShowTabPage(Me.SSTab.TabPages.Item(
                                               Resources2.StringTable.GetString2(648786)))
                                ShowTabPage(Me.SSTab.TabPages.Item(
                                                    Resources2.StringTable.GetString2(640780)))
                                ShowTabPage(Me.SSTab.TabPages.Item(Resources2.StringTable.GetString2(641800)))
                                ShowTabPage(Me.SSTab.TabPages.Item(
                                                    Resources2.StringTable.GetString2(643278)))
                                ShowTabPage(Me.SSTab.TabPages.Item(
                                                    Resources2.StringTable.GetString2(644208)))
                                ShowTabPage(Me.SSTab.TabPages.Item(
                                                    Resources2.StringTable.GetString2(644424)))
                                ShowTabPage(Me.SSTab.TabPages.Item(
                                                    Resources2.StringTable.GetString2(645096)))
                            End If

                            ' The default-article and match fields start visible for both types
                            ' and are then trimmed per type.
                            Me.txtCodArtiPred.Visible = True
                            Me.txtDeskArtiPred.Visible = True
                            Me.txtContoAbbi.Visible = True
                            Me.txtDescriAbbi.Visible = True

                            ' Type 330 hides four pages and sets the match fields to the string at
                            ' 2625; with IsDuplicateFound the match boxes are hidden too.
                            If SubjectType = Resources2.StringTable.GetString2(330) Then
                                Me.txtCodArtiPred.Visible = False
                                Me.txtDeskArtiPred.Visible = False
                                Me.txtContoAbbi.Text = Resources2.StringTable.GetString2(
                                    2625)
                                Me.txtDescriAbbi.Text = Resources2.StringTable.GetString2(
                                    2625)
                                txtCoAbbiMain.Text = Resources2.StringTable.GetString2(
                                    2625)

                                HideTabPage(Me.SSTab.TabPages.Item(Resources2.StringTable.GetString2(641800)))
                                HideTabPage(Me.SSTab.TabPages.Item(Resources2.StringTable.GetString2(644208)))
                                HideTabPage(Me.SSTab.TabPages.Item(Resources2.StringTable.GetString2(644424)))
                                HideTabPage(Me.SSTab.TabPages.Item(Resources2.StringTable.GetString2(645096)))

                                If IsDuplicateFound = True Then
                                    Me.txtContoAbbi.Visible = False
                                    Me.txtDescriAbbi.Visible = False
                                End If

                            End If

                            ' Runs after the 330 block, so for type 330 with IsDuplicateFound the
                            ' four pages hidden just above are shown again and only page 643278
                            ' ends hidden.
                            If (SubjectType = Resources2.StringTable.GetString2(58) Or
                                IsDuplicateFound = True) Then

                                Me.txtContoAbbi.Text = Resources2.StringTable.GetString2(2625)
                                Me.txtDescriAbbi.Text = Resources2.StringTable.GetString2(2625)

                                ShowTabPage(Me.SSTab.TabPages.Item(
                                                    Resources2.StringTable.GetString2(648786)))
                                ShowTabPage(Me.SSTab.TabPages.Item(
                                                    Resources2.StringTable.GetString2(640780)))

                                ShowTabPage(Me.SSTab.TabPages.Item(Resources2.StringTable.GetString2(641800)))
                                ShowTabPage(Me.SSTab.TabPages.Item(Resources2.StringTable.GetString2(644208)))
                                ShowTabPage(Me.SSTab.TabPages.Item(Resources2.StringTable.GetString2(644424)))
                                ShowTabPage(Me.SSTab.TabPages.Item(
                                                    Resources2.StringTable.GetString2(645096)))

                                HideTabPage(Me.SSTab.TabPages.Item(
                                                 Resources2.StringTable.GetString2(643278)))
                            End If
                        Else

                            HideTabPage(Me.SSTab.TabPages.Item(Resources2.StringTable.GetString2(648786)))
                            ShowTabPage(Me.SSTab.TabPages.Item(
                                                Resources2.StringTable.GetString2(640780)))
                            HideTabPage(Me.SSTab.TabPages.Item(Resources2.StringTable.GetString2(641800)))
                            HideTabPage(Me.SSTab.TabPages.Item(Resources2.StringTable.GetString2(644208)))
                            HideTabPage(Me.SSTab.TabPages.Item(Resources2.StringTable.GetString2(644424)))
                            HideTabPage(Me.SSTab.TabPages.Item(Resources2.StringTable.GetString2(645096)))
                            HideTabPage(Me.SSTab.TabPages.Item(Resources2.StringTable.GetString2(643278)))
                        End If
                    End If

                    ' The group test follows the key handling, so the key record is processed even
                    ' if its first digit differs; a record from another group is not written to
                    ' the grid. Example: group 4 stops at the first code starting with 5.
                    If Val(Mid(cod1, 1, 1)) <> Val(gruppo) Then Exit Do

                    ' Writes code, description and type into the current half-row; the offset then
                    ' flips 0 to 3 (same row) or 3 to 0 (next row). Example: records A, B, C go to
                    ' (0,0), (0,3), (1,0).
                    With Me.GridConti
                        .TextMatrix(m, Mas + 0) = cod1
                        .TextMatrix(m, Mas + 1) = des1
                        .TextMatrix(m, Mas + 2) = tipo1
                    End With
                    Apollo.ApolloAPI.sx_Skip(1)

                    ' The EOF test follows the skip, so the last record written before end of file
                    ' is kept and no empty record is read.
                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do

                    If Mas = 0 Then
                        Mas = 3
                    Else
                        Mas = 0
                        m = m + 1
                    End If
                Loop

            End If
            ' Closes the queried area before the other tables below are opened.
            Apollo.ApolloAPI.sx_Close()

            ' A linked account is looked up only for types 58 and 330 and only when txtContoAbbi,
            ' trimmed, differs from the string at 314; otherwise both description boxes get that
            ' string.
            If TrovatoMain Then
                If (SubjectType = Resources2.StringTable.GetString2(58) Or
                    SubjectType = Resources2.StringTable.GetString2(330)) And
                    Trim(txtContoAbbi.Text) <> Resources2.StringTable.GetString2(314) _
                Then

                    ' The lookup receives the linked code from txtContoAbbi; the text left in
                    ' abbinaContoDesk after the call is trimmed and shown in both description
                    ' boxes.
                    Dim stampaDocumenti As Integer = 0
                    Dim abbinaContoDesk As String = txtContoAbbi.Text
                    Dim contoAbbinato As String = txtContoAbbi.Text
                    Global.Data.BatchRunner.OpenReportTertiaryTable("", True)

                    Dim descrConto1 As String = Resources2.StringTable.GetString2(36966)
                    Dim descrConto2 As String = Resources2.StringTable.GetString2(36966)
                    Dim condizpian1 As String = Resources2.StringTable.GetString2(36966)
                    Dim condizpian2 As String = Resources2.StringTable.GetString2(36966)
                    Dim schedaFissa As String = Resources2.StringTable.GetString2(36966)
                    Dim deskFixedScheda As String = Resources2.StringTable.GetString2(36966)
                    Dim pianoFissa As String = Resources2.StringTable.GetString2(36966)
                    Dim errore As String = ""

                    Call CodeUtils.RecordLookup.LoadRecordBatch(contoAbbinato, abbinaContoDesk, descrConto1,
                                                     descrConto2,
                                                     condizpian1, condizpian2, schedaFissa, deskFixedScheda,
                                                     pianoFissa, stampaDocumenti,
                                                     errore, True)
                    ' Reselects the area opened by OpenReportTertiaryTable so that sx_Close acts on
                    ' that area and not on whichever one the lookup left current.
                    Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.ReportTertiaryTableArea)
                    ' Closes the tertiary table opened before the lookup.
                    Apollo.ApolloAPI.sx_Close()
                    txtDescriAbbi.Text = Trim(abbinaContoDesk)
                    txtDeskAbbiMain.Text = Trim(abbinaContoDesk)
                Else
                    txtDescriAbbi.Text = Resources2.StringTable.GetString2(314)
                    txtDeskAbbiMain.Text = Resources2.StringTable.GetString2(314)
                End If

            Else

                ' With no matching record and a non-empty master code (tested against the string
                ' at 314), the user is told the built key, focus returns to the group box, the
                ' master text is reset and the method exits with SSTab still hidden.
                If Trim(mskMastro.Text) <> Resources2.StringTable.GetString2(314) Then
                    Me.Refresh()
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(637622) & Mid(mskGruppo.Text, 1, 1) &
                                       Mid(mskMastro.Text & Resources2.StringTable.GetString2(
                                    498), 1, 2) & Resources2.StringTable.GetString2(648802),
                           MsgBoxStyle.OkOnly, Resources2.StringTable.GetString2(1720))
                    mskGruppo.Focus()
                    Me.mskMastro.Text = Resources2.StringTable.GetString2(118928)
                    Exit Sub
                End If
            End If

            ' The character frame shows only for groups 3 and 4.
            frameCarattere.Visible = False

            If Val(mskGruppo.Text) = 4 Or Val(mskGruppo.Text) = 3 Then
                frameCarattere.Visible = True
            End If

            If Val(mskGruppo.Text) = 3 Or Val(mskGruppo.Text) = 4 Then

                ' For groups 3 and 4 the abbreviated CEE boxes hide when ClientNote's numeric
                ' value is below 16 and the batch is not tracked; the block near the end shows
                ' them again unless CacheMinutes is 6 or 7.
                If Val(SessionState.AppState.ClientNote) < 16 And Not SessionState.AppState.IsBatchTracked Then
                    Me.txtCEE_DARE_COD_ABB.Visible = False
                    Me.txtCEE_DARE_ABB.Visible = False
                    Me.txtCEE_AVERE_COD_ABB.Visible = False
                    Me.txtCEE_AVERE_ABB.Visible = False
                End If

                ' And binds tighter than Or, so the frame shows when CacheMinutes is 4 in either
                ' group, or when IsVisibleTotals is set and the group is 4.
                If SessionState.AppState.CacheMinutes = 4 Or
                    SessionState.AppState.IsVisibleTotals = True And Val(mskGruppo.Text) = 4 _
                Then
                    Me.FrameRitenuta.Visible = True
                    If Val(mskGruppo.Text) = 4 Then
                        Me.chkSoggARitenuta.Text = Resources2.StringTable.GetString2(
                            645968)
                    Else
                        Me.chkSoggARitenuta.Text = Resources2.StringTable.GetString2(
                            648834)
                    End If

                End If


            Else
                ' Groups other than 3 and 4 never show the withholding frame and always show the
                ' abbreviated CEE boxes.
                Me.FrameRitenuta.Visible = False
                Me.txtCEE_DARE_COD_ABB.Visible = True
                Me.txtCEE_DARE_ABB.Visible = True
                Me.txtCEE_AVERE_COD_ABB.Visible = True
                Me.txtCEE_AVERE_ABB.Visible = True
            End If


            ' The CEE lookups run for groups up to 5 and above 8; groups 6 to 8 skip them and keep
            ' whatever the boxes already held.
            If Val(mskGruppo.Text) <= 5 Or
                Val(mskGruppo.Text) > 8 Then

                indice = 0
                k = 0

                ' The record number equals the group's first digit (group 4 reads record 4); its
                ' field sets _operatorCode, which picks which table the seeks below search.
                Global.Data.BatchRunner.RunOrderedCapture("", True)
                Apollo.ApolloAPI.sx_Go(CInt(Val(Mid(mskGruppo.Text, 1, 1))))

                _operatorCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(254872))

                Apollo.ApolloAPI.sx_Close()

                If _operatorCode = Resources2.StringTable.GetString2(94) Or
                    _operatorCode = Resources2.StringTable.GetString2(366) Then
                    Global.Data.BatchRunner.RunOrderedSetBatch("", True)
                Else

                    Global.Data.BatchRunner.OpenReportTextColumnTable("", True)
                End If

                ' sx_Seek on prima and cedeb fills the description and code boxes for each side; a
                ' zero result puts the string at 118928 in both boxes.
                If Apollo.ApolloAPI.sx_Seek(prima) <> 0 Then
                    txtCEE_DARE.Text = RTrim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(
                        254814)))
                    txtCEE_DARE_COD.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(
                        79034))
                Else
                    txtCEE_DARE.Text = Resources2.StringTable.GetString2(118928)
                    txtCEE_DARE_COD.Text = Resources2.StringTable.GetString2(118928)
                End If

                If Apollo.ApolloAPI.sx_Seek(cedeb) <> 0 Then
                    txtCEE_AVERE.Text = RTrim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(
                        254814)))
                    txtCEE_AVERE_COD.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(
                        79034))
                Else
                    txtCEE_AVERE.Text = Resources2.StringTable.GetString2(118928)
                    txtCEE_AVERE_COD.Text = Resources2.StringTable.GetString2(118928)
                End If
                ' For CacheMinutes 6 or 7 the abbreviated codes come from a file opened by
                ' TryOpenUniqueFile and are found by a linear scan from record 1; other values use
                ' indexed seeks on the table already open.
                If SessionState.AppState.CacheMinutes = 7 Or SessionState.AppState.CacheMinutes = 6 Then
                    condizione = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Resources2.StringTable.GetString2(254760
                        ) & SessionState.AppState.ButtonEditText & Resources2.StringTable.GetString2(177556)
                    no = Global.Data.BatchRunner.TryOpenUniqueFile(
                        condizione, "", Resources2.StringTable.GetString2(254782))
                    ii = 1

                    ' The scan relies on sx_Eof turning nonzero once ii passes the last record;
                    ' with no match the boxes keep their earlier text.
                    Do While True
                        Apollo.ApolloAPI.sx_Go(ii)

                        If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                        Dim ciu As String = RTrim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(254814)))
                        Dim kol As String = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79034)))

                        If kol = Trim(ctdare1) Then
                            txtCEE_DARE_ABB.Text = ciu
                            txtCEE_DARE_COD_ABB.Text = kol
                            Exit Do
                        End If
                        ii = ii + 1
                    Loop

                    ii = 1

                    ' Same scan for the credit-side code, restarting at record 1.
                    Do While True
                        Apollo.ApolloAPI.sx_Go(ii)

                        If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do

                        Dim ciu As String = RTrim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(254814)))
                        Dim kol As String = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79034)))

                        If kol = Trim(ctavere1) Then
                            txtCEE_AVERE_ABB.Text = ciu
                            txtCEE_AVERE_COD_ABB.Text = kol
                            Exit Do
                        End If

                        ii = ii + 1
                    Loop

                Else

                    ' ctdare1 and ctavere1 are only set when the key record was found, so the
                    ' Nothing checks keep a missing record on the fallback text instead of
                    ' seeking.
                    If ctdare1 IsNot Nothing AndAlso Apollo.ApolloAPI.sx_Seek(ctdare1) <> 0 Then
                        txtCEE_DARE_ABB.Text = RTrim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(
                            254814)))
                        txtCEE_DARE_COD_ABB.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(
                            79034))
                    Else
                        txtCEE_DARE_ABB.Text = Resources2.StringTable.GetString2(118928)
                        txtCEE_DARE_COD_ABB.Text = Resources2.StringTable.GetString2(118928)
                    End If

                    If ctavere1 IsNot Nothing AndAlso Apollo.ApolloAPI.sx_Seek(ctavere1) <> 0 Then
                        txtCEE_AVERE_ABB.Text = RTrim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(
                            254814)))
                        txtCEE_AVERE_COD_ABB.Text = Apollo.ApolloAPI.sx_GetString(
                            Resources2.StringTable.GetString2(79034))
                    Else
                        txtCEE_AVERE_ABB.Text = Resources2.StringTable.GetString2(118928)
                        txtCEE_AVERE_COD_ABB.Text = Resources2.StringTable.GetString2(118928)
                    End If
                End If

                ' Closes every area opened in this block, including the one the seeks used.
                Apollo.ApolloAPI.sx_CloseAll()

            End If

            ' For types 58 and 330 the combo lists masters of the other type: a 58 record lists
            ' 330 entries and a 330 record lists 58 entries, with gruppo reused as that filter.
            If SubjectType = Resources2.StringTable.GetString2(58) Or
                SubjectType = Resources2.StringTable.GetString2(330) Then

                If SubjectType = Resources2.StringTable.GetString2(58) Then
                    gruppo = Resources2.StringTable.GetString2(330)
                Else
                    gruppo = Resources2.StringTable.GetString2(58)
                End If

                Me.cmbMastroDuplicazione.Items.Clear()

                i = 0

                ' Resets indices 0 to 100 of the four parallel arrays to the string at 314 so
                ' slots without a combo entry hold no earlier values.
                Do

                    ArFieldsConti(i) = Resources2.StringTable.GetString2(314)
                    _recipientCodes(i) = Resources2.StringTable.GetString2(314)
                    ArFieldsMastriAbbr(i) = Resources2.StringTable.GetString2(314)
                    _attachmentPaths(i) = Resources2.StringTable.GetString2(314)

                    i = i + 1

                Loop Until i > 100

                i = 0
                Global.Data.BatchRunner.OpenReportOutputTextTable("", True)

                ' Scans the whole output text table from the top, not just the group; each kept
                ' record adds a combo item and fills the same index i in the five arrays, so combo
                ' index and array index always match.
                Apollo.ApolloAPI.sx_GoTop()

                Do
                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do

                    Dim codice As String, des As String, gruppo_ As String, via_ As String, comune_ As String
                    Dim regione_ As String, stato_ As String
                    codice = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79034))
                    des = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79042)).Trim()
                    gruppo_ = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79050))

                    via_ = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(131688))
                    comune_ = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(131700))
                    regione_ = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(254324))
                    stato_ = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(254346))

                    If gruppo = gruppo_ Then
                        ' Item text = code, a space, the description cut to 30 characters and
                        ' trimmed, a space and the type; e.g. description "ABC" gives "code ABC
                        ' type".
                        Me.cmbMastroDuplicazione.Items.Add(codice & Space(1) & Trim(
                                                               Mid(des & Space(30), 1, 30)) & Space(1) & gruppo_)
                        ArFieldsConti(i) = via_
                        _recipientCodes(i) = comune_
                        ArFieldsMastriAbbr(i) = regione_
                        _attachmentPaths(i) = stato_
                        _fiscalCodeList(i) = codice
                        i = i + 1
                    End If

                    Apollo.ApolloAPI.sx_Skip(1)

                Loop

                Apollo.ApolloAPI.sx_Close()

                ' The agent code is cleared on each load; the agent frame shows only for type 330,
                ' where a modified record also checks chkAgente.
                AgentCode = Resources2.StringTable.GetString2(314)

                Me.chkAgente.CheckState = CShort(Resources2.StringTable.GetString2(1580))
                If SubjectType = Resources2.StringTable.GetString2(330) Then
                    FrameAgente.Visible = True
                    If IsModified = True Then Me.chkAgente.CheckState = CheckState.Checked
                Else
                    FrameAgente.Visible = False
                End If

                ' Selects the first counterpart by default when any were found.
                If Me.cmbMastroDuplicazione.Items.Count > 0 Then Me.cmbMastroDuplicazione.SelectedIndex = 0

            End If

            ' For CacheMinutes 6 or 7 the SDS frame is hidden; for any other value the abbreviated
            ' CEE controls are shown, undoing the hiding done for groups 3 and 4.
            If SessionState.AppState.CacheMinutes = 7 Or SessionState.AppState.CacheMinutes = 6 Then
                FrameSDS.Visible = False
            Else
                Me.LabelAbbreviato.Visible = True
                Me.btnDare_CEE_ABB.Visible = True
                Me.btnAvere_CEE_ABB.Visible = True
                Me.txtCEE_DARE_ABB.Visible = True
                Me.txtCEE_AVERE_ABB.Visible = True
                Me.txtCEE_AVERE_COD_ABB.Visible = True
                Me.txtCEE_DARE_COD_ABB.Visible = True
            End If

            Dim xc As Integer

            xc = CInt(Val(mskGruppo.Text))
            If xc > 4 Then
                FrameAbbina.Visible = False
            End If

            ' Selects the first comboMastro entry whose first three characters equal the key; if
            ' none match, the selection is left unchanged.
            Dim idx As Integer = 0
            For Each x As String In Me.comboMastro.Items
                If x.Substring(0, 3) = mastro Then
                    Me.comboMastro.SelectedIndex = idx
                    Exit For
                End If
                idx = idx + 1
            Next

            ' This later test decides the final state of FrameAbbina: hidden for groups 5 to 8,
            ' shown for all others, including groups above 8.
            If Val(mskGruppo.Text) >= 5 And Val(mskGruppo.Text) <= 8 Then
                FrameAbbina.Visible = False
            Else
                FrameAbbina.Visible = True
            End If
            ' SSTab was hidden at the start; it is only shown again on paths that reach this
            ' point.
            Me.SSTab.Visible = True

            Me.Refresh()

            Me.cmdOK.Visible = True
            Me.btnEsporta.Visible = True
            Me.cmdPrint.Visible = True

            ' The account description is enabled here only for types other than 330 and 58; for
            ' those two its Enabled state is left as it was.
            If SubjectType <> Resources2.StringTable.GetString2(330) And
                SubjectType <> Resources2.StringTable.GetString2(58) Then txtDescriConto.Enabled = True

        End Sub

    End Class
End Namespace
