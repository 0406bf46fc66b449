' Loads the ledger account picked by the group and mastro codes into the form. It lists the
' group's records two per row in GridConti and copies the matching record's fields into the text
' boxes. If no record matches, the user may create one: default CEE codes are found by scanning
' two tables, InsertAccount is called and the load restarts at loop1. For groups up to 5 it then
' looks up the CEE debit and credit codes and their ABB variants, and finally shows or hides
' controls by group. Each sx_ call works on the table opened by the latest BatchRunner call, which
' is closed with sx_Close before the next one opens.
Imports Apollo.ApolloAPI
Imports Microsoft.VisualBasic.Compatibility
Imports UC_FLEXGRID
Imports Data
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace AccountMapping
Partial Friend Class AccountMappingForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The method can run more than once through GoTo loop1. After InsertAccount it starts again
    ''' from the top, so the new record is found and loaded the normal way. If the insert does not
    ''' produce a matching record, the create prompt is shown again.
    ''' </summary>
    Private Sub LoadMastroAccount()
        txtDescriMastro.Text = ""

        Dim rigaR As String
        Dim word As String
        Dim k As Integer
        Dim i As Integer
        Dim x As Integer

loop1:

        ' Mastro codes shorter than two characters are normalised first: an empty entry gets a
        ' default StringTable value, and the result is reformatted through Val with a StringTable
        ' format. The lookups below compare Mid(mskMastro.Text, 1, 2), so a one-character code has
        ' to be normalised before that.
        If Len(Trim(mskMastro.Text)) < 2 Then
            If Len(Trim(mskMastro.Text)) = 0 Then mskMastro.Text = StringTable.GetString2(16796)
            mskMastro.Text = Val(mskMastro.Text).ToString(StringTable.GetString2(498))
        End If
        ' The grid is rebuilt each time with 9 rows and 6 columns. Columns 0 to 2 and 3 to 5 hold
        ' two side-by-side triples of code, description and category.
        With GridConti
            .RowCount = 9
            .Cols = 6
            .Clear()
            .FixedRows = 0
            .FixedCols = 0
            .ColWidth(0) = 40
            .ColWidth(1) = 290
            .ColWidth(2) = 30
            .ColWidth(3) = 40
            .ColWidth(4) = 290
            .ColWidth(5) = 30
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleCenter
            .Font = VB6.FontChangeSize(.Font, 9)
            .ScrollBars = ScrollBars.Both
        End With
        Dim r As Integer
        Dim c As Integer
        i = 0
        k = 0
        Dim InsCodCEE As String = ""
        Dim InsCodCEE_Avere As String = ""
        Dim s1 As String = ""
        Dim s2 As String = ""
        Dim s3 As String
        Dim TrovatoMastro As Boolean = False
        Dim paraOggi As String
        paraOggi = mskGruppo.Text
        ' _currentKey is cleared here so that it keeps a value only when a matching record is
        ' found below.
        _currentKey = ""
        BatchRunner.OpenReportOutputTextTable("", True)
        sx_GoTop()
        ' If the seek on the trimmed group fails, a warning is shown, the grid stays empty and
        ' TrovatoMastro stays False, so the create prompt follows.
        If sx_Seek(Trim(paraOggi)) Then
loop2:
            rigaR = sx_GetString(StringTable.GetString2(79034))
            word = Trim(sx_GetString(StringTable.GetString2(79042)))
            s3 = sx_GetString(StringTable.GetString2(79050))
            ' The match key is the first character of the group plus the first two of the mastro.
            ' For example, group "2" and mastro "05" match a record whose code is "205".
            If rigaR = Mid(Me.mskGruppo.Text, 1, 1) & Mid(Me.mskMastro.Text, 1, 2) Then
                TrovatoMastro = True
                Me.txtDescriMastro.Text = word
                Me.txtCategoria.Text = s3
                _currentKey = s3
                Me.txtAliqAmm.Text = CStr(sx_GetDouble(StringTable.GetString2(127594)))
                Me.txtAliqInd.Text = CStr(sx_GetDouble(StringTable.GetString2(637460)))
                Me.txtCodFondo.Text = sx_GetString(StringTable.GetString2(44948))
                InsCodCEE = Trim(sx_GetString(StringTable.GetString2(131136)))
                InsCodCEE_Avere = Trim(sx_GetString(StringTable.GetString2(131148)))
                s1 = Trim(sx_GetString(StringTable.GetString2(254324)))
                s2 = Trim(sx_GetString(StringTable.GetString2(254346)))
            End If
            ' Only records whose first character has the same Val as the group are listed. The
            ' first record outside the group does not jump back to loop2, so it falls through to
            ' break1 and ends the listing without skipping.
            If Val(Mid(rigaR, 1, 1)) = Val(paraOggi) Then
                With GridConti
                    ' Once more than the initial 9 rows are needed, rows are appended one at a
                    ' time with AddItem.
                    If .RowCount - 1 < i Then
                        Do While .RowCount - 1 < i
                            .AddItem("", -1)
                        Loop
                    End If
                    .TextMatrix(i, k + 0) = rigaR
                    .TextMatrix(i, k + 1) = word
                    .TextMatrix(i, k + 2) = s3
                End With
                sx_Skip(1)
                ' Reaching the end of the table also ends the listing, even when the last record
                ' was still in the group.
                If sx_Eof Then GoTo break1
                ' k toggles between 0 and 3, so records fill the left triple and then the right
                ' triple, and i moves down only after the right triple is filled. Example: five
                ' records land at (0,0), (0,3), (1,0), (1,3) and (2,0).
                If k = 0 Then
                    k = 3
                Else
                    k = 0
                    i = i + 1
                End If
                GoTo loop2
            End If
break1:
            sx_Close()
        Else
            sx_Close()
            MsgBoxOverrides.MsgBox(StringTable.GetString2(637484), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
        End If
        If Not TrovatoMastro Then
            ' When the first two mastro characters equal the same StringTable value used as the
            ' format above, the user gets a warning and is sent back to the group field instead of
            ' being offered creation.
            If Mid(Me.mskMastro.Text, 1, 2) = StringTable.GetString2(498) Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(637540), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Me.mskMastro.Text = StringTable.GetString2(45662)
                Me.mskGruppo.Focus()
                Exit Sub
            End If
            Dim nomsg As String
            nomsg = StringTable.GetString2(637622) & Mid(Me.mskGruppo.Text, 1, 1) & Mid(Me.mskMastro.Text, 1, 2) & StringTable.GetString2(637642)
            ' Cancel skips the whole creation block and goes to the focus-and-exit path after it.
            r = MsgBoxOverrides.MsgBox(nomsg, MsgBoxStyle.OkCancel, StringTable.GetString2(1720))
            If r = MsgBoxResult.Ok Then
                Dim primaCateg As Integer
                primaCateg = 1
                Dim sRegistroCEEdare As String
                sRegistroCEEdare = ""
                Dim sRegistroCEEavere As String
                sRegistroCEEavere = ""
                Dim SoprarrivatoalCategoria2 As Boolean
                SoprarrivatoalCategoria2 = False
                BatchRunner.RunOrderedSetBatch("", True)
                ' Walks the records from number 1. The first record with both x5 and x6 blank
                ' becomes the debit default. From the first record whose x2 starts with the marker
                ' onward, the next blank record becomes the credit default and the walk stops.
                ' Example: record 2 blank, record 3 is the marker but not blank, record 4 blank
                ' gives debit = code 2 and credit = code 4. If the first blank record is at or
                ' after the marker, both get the same code. If the end is reached first, the
                ' credit stays empty.
                Do While True
                    sx_Go(primaCateg)
                    If sx_Eof Then Exit Do
                    Dim x2 As String
                    x2 = sx_GetString(StringTable.GetString2(254814))
                    Dim x3 As String
                    x3 = sx_GetString(StringTable.GetString2(79034))
                    Dim x5 As String
                    x5 = sx_GetString(StringTable.GetString2(254822)).Trim
                    Dim x6 As String
                    x6 = sx_GetString(StringTable.GetString2(256444)).Trim
                    If x5 = "" And x6 = "" And sRegistroCEEdare = "" Then sRegistroCEEdare = x3
                    If x2.StartsWith(StringTable.GetString2(637734)) Then SoprarrivatoalCategoria2 = True
                    If SoprarrivatoalCategoria2 Then
                        If x5 = "" And x6 = "" And sRegistroCEEavere = "" Then
                            sRegistroCEEavere = x3
                            Exit Do
                        End If
                    End If
                    primaCateg = primaCateg + 1
                Loop

                sx_Close()
                BatchRunner.OpenReportTextColumnTable("", True)
                Dim TerzaCateg As Integer
                TerzaCateg = 1
                Dim sRegistroCEEdareTerzaCateg As String
                sRegistroCEEdareTerzaCateg = ""
                Dim sRegistroCEEavereTerzaCateg As String
                sRegistroCEEavereTerzaCateg = ""
                Dim SoprarrivatoalCategoria3 As Boolean
                SoprarrivatoalCategoria3 = False
                ' Same walk as above on the table opened by OpenReportTextColumnTable, but here the marker
                ' only has to appear anywhere in x2.
                Do While True
                    sx_Go(TerzaCateg)
                    ' If the end of the table comes first, whatever was not found stays an empty
                    ' string.
                    If sx_Eof Then Exit Do
                    Dim x2 As String
                    x2 = sx_GetString(StringTable.GetString2(254814))
                    Dim x3 As String
                    x3 = sx_GetString(StringTable.GetString2(79034))
                    Dim x5 As String
                    x5 = sx_GetString(StringTable.GetString2(254822)).Trim
                    Dim x6 As String
                    x6 = sx_GetString(StringTable.GetString2(256444)).Trim
                    If x5 = "" And x6 = "" And sRegistroCEEdareTerzaCateg = "" Then sRegistroCEEdareTerzaCateg = x3
                    If x2.Contains(StringTable.GetString2(621386)) Then SoprarrivatoalCategoria3 = True
                    If SoprarrivatoalCategoria3 Then
                        If x5 = "" And x6 = "" And sRegistroCEEavereTerzaCateg = "" Then
                            sRegistroCEEavereTerzaCateg = x3
                            Exit Do
                        End If
                    End If
                    TerzaCateg = TerzaCateg + 1
                Loop

                sx_Close()
                ' All CEE fields are reset to defaults first, so each group case below overrides
                ' only the codes it needs.
                Me.txtDescriMastro.Text = ""
                Me.txtCategoria.Text = StringTable.GetString2(46)
                Me.txtCEE_DARE_COD.Text = StringTable.GetString2(480)
                Me.txtCEE_DARE.Text = ""
                Me.txtCEE_AVERE_COD.Text = StringTable.GetString2(480)
                Me.txtCEE_AVERE.Text = ""
                Me.txtCEE_DARE_COD_ABB.Text = StringTable.GetString2(480)
                Me.txtCEE_DARE_ABB.Text = ""
                Me.txtCEE_AVERE_COD_ABB.Text = StringTable.GetString2(480)
                Me.txtCEE_AVERE_ABB.Text = ""
                ' Two of the groups take debit and credit from the first walk; the ABB codes are
                ' reset to the same default again.
                If mskGruppo.Text = StringTable.GetString2(16796) Or mskGruppo.Text = StringTable.GetString2(16802) Then
                    Me.txtCEE_DARE_COD.Text = sRegistroCEEdare
                    Me.txtCEE_AVERE_COD.Text = sRegistroCEEavere
                    Me.txtCEE_DARE_COD_ABB.Text = StringTable.GetString2(480)
                    Me.txtCEE_AVERE_COD_ABB.Text = StringTable.GetString2(480)
                End If
                ' For this group both the debit and the credit code are set to the credit code
                ' found by the second walk.
                If mskGruppo.Text = StringTable.GetString2(46092) Then
                    Me.txtCEE_DARE_COD.Text = sRegistroCEEavereTerzaCateg
                    Me.txtCEE_AVERE_COD.Text = sRegistroCEEavereTerzaCateg
                End If
                ' For this group both codes are set to the second walk's debit code instead.
                If Me.mskGruppo.Text = StringTable.GetString2(44972) Then
                    Me.txtCEE_DARE_COD.Text = sRegistroCEEdareTerzaCateg
                    Me.txtCEE_AVERE_COD.Text = sRegistroCEEdareTerzaCateg
                End If
                Me.txtAliqAmm.Text = StringTable.GetString2(31134)
                Me.txtAliqInd.Text = StringTable.GetString2(31134)
                InsertAccount()
                GoTo loop1
            End If
            ' Cancel path: the user goes back to the group, the mastro is reset, and the CEE
            ' lookups and visibility setup below are skipped.
            Me.mskGruppo.Focus()
            Me.mskMastro.Text = StringTable.GetString2(45662)
            Exit Sub
        End If

        ' The CEE lookups run only when Val of the group is at most 5. Higher groups still get the
        ' visibility setup below.
        If Val(Me.mskGruppo.Text) <= 5.0# Then
            Dim cod_cee As Object = StringTable.GetString2(590126)
            x = 0
            c = 0
            Dim dbPath As String
            Dim openResult As Integer
            BatchRunner.RunOrderedCapture("", True)
            ' The record number is Val of the group's first character. The text read from it is
            ' kept in _pendingCategory and later chooses which table the CEE codes are looked up
            ' in.
            sx_Go(CInt(Val(Mid(mskGruppo.Text, 1, 1))))
            _pendingCategory = sx_GetString(StringTable.GetString2(254872))
            sx_Close()
            ' When CacheMinutes is 6 or 7, the ABB codes come from scanning a file whose path is
            ' built from AppState values, not from seeks on s1 and s2.
            If AppState.CacheMinutes = 7 Or AppState.CacheMinutes = 6 Then
                dbPath = AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(254760) & AppState.ButtonEditText & StringTable.GetString2(177556)
                openResult = BatchRunner.TryOpenUniqueFile(dbPath, "", StringTable.GetString2(254782))
                Dim i1, F1, F2, f3, s4 As Integer
                i1 = 1
                F1 = 0
                F2 = 0
                f3 = 0
                s4 = 0
                ' Stops at the end of the file or once both f3 and s4 are set. A record qualifies
                ' only if x5 and x6 are blank and its code starts with the prefix that belongs to
                ' the group. With s1 empty, the first qualifying record sets the debit side, but
                ' later qualifying records keep overwriting it until the credit side is also set;
                ' s2 behaves the same way.
                Do While True
                    sx_Go(i1)
                    If sx_Eof Then Exit Do
                    If f3 + s4 = 2 Then Exit Do
                    Dim x1 As String
                    Dim x2 As String
                    Dim x5 As String
                    Dim x6 As String
                    x1 = RTrim(sx_GetString(StringTable.GetString2(254814)))
                    x2 = Trim(sx_GetString(StringTable.GetString2(79034)))
                    x5 = Trim(sx_GetString(StringTable.GetString2(256428)))
                    x6 = Trim(sx_GetString(StringTable.GetString2(256444)))
                    If x5 = "" AndAlso x6 = "" Then
                        If ((Me.mskGruppo.Text.StartsWith(StringTable.GetString2(46092)) And x2.StartsWith(StringTable.GetString2(46))) Or (Me.mskGruppo.Text.StartsWith(StringTable.GetString2(44972)) And x2.StartsWith(StringTable.GetString2(52)))) Then
                            If Trim(s1) = "" Or x2 = Trim(s1) Then
                                Me.txtCEE_DARE_ABB.Text = x1
                                Me.txtCEE_DARE_COD_ABB.Text = x2
                                f3 = 1
                            End If
                            If Trim(s2) = "" Or x2 = Trim(s2) Then
                                Me.txtCEE_AVERE_ABB.Text = x1
                                Me.txtCEE_AVERE_COD_ABB.Text = x2
                                s4 = 1
                            End If
                        End If
                    End If
                    i1 += 1
                Loop
                sx_Close()
                ' _pendingCategory picks which of the two tables the stored debit and credit codes
                ' are sought in.
                If _pendingCategory = StringTable.GetString2(94) Or _pendingCategory = StringTable.GetString2(366) Then
                    BatchRunner.RunOrderedSetBatch("", True)
                Else
                    BatchRunner.OpenReportTextColumnTable("", True)
                End If

                ' The code is sought only when it is not blank. If it is blank or not found, both
                ' fields are cleared. If it is found but x5 or x6 is not blank, the fields keep
                ' whatever they held before.
                If InsCodCEE.Trim <> "" AndAlso sx_Seek(InsCodCEE) Then
                    Dim x5 As String
                    Dim x6 As String
                    x5 = Trim(sx_GetString(StringTable.GetString2(256428)))
                    x6 = Trim(sx_GetString(StringTable.GetString2(256444)))
                    If x5 = "" AndAlso x6 = "" Then
                        Me.txtCEE_DARE.Text = Trim(sx_GetString(StringTable.GetString2(254814)))
                        Me.txtCEE_DARE_COD.Text = sx_GetString(StringTable.GetString2(79034))
                    End If
                Else
                    Me.txtCEE_DARE.Text = ""
                    Me.txtCEE_DARE_COD.Text = ""
                End If
                If InsCodCEE_Avere.Trim <> "" AndAlso sx_Seek(InsCodCEE_Avere) Then
                    Dim x5 As String
                    Dim x6 As String
                    x5 = Trim(sx_GetString(StringTable.GetString2(256428)))
                    x6 = Trim(sx_GetString(StringTable.GetString2(256444)))
                    If x5 = "" AndAlso x6 = "" Then
                        Me.txtCEE_AVERE.Text = Trim(sx_GetString(StringTable.GetString2(254814)))
                        Me.txtCEE_AVERE_COD.Text = sx_GetString(StringTable.GetString2(79034))
                    End If
                Else
                    Me.txtCEE_AVERE.Text = ""
                    Me.txtCEE_AVERE_COD.Text = ""
                End If
                sx_Close()
            Else
                If _pendingCategory = StringTable.GetString2(94) Or _pendingCategory = StringTable.GetString2(366) Then
                    BatchRunner.RunOrderedSetBatch("", True)
                Else
                    BatchRunner.OpenReportTextColumnTable("", True)
                End If
                If InsCodCEE.Trim <> "" AndAlso sx_Seek(InsCodCEE) Then
                    Dim x5 As String
                    Dim x6 As String
                    x5 = Trim(sx_GetString(StringTable.GetString2(256428)))
                    x6 = Trim(sx_GetString(StringTable.GetString2(256444)))
                    If x5 = "" AndAlso x6 = "" Then
                        Me.txtCEE_DARE.Text = Trim(sx_GetString(StringTable.GetString2(254814)))
                        Me.txtCEE_DARE_COD.Text = sx_GetString(StringTable.GetString2(79034))
                    End If
                Else
                    Me.txtCEE_DARE.Text = ""
                    Me.txtCEE_DARE_COD.Text = ""
                End If
                If s1.Trim <> "" AndAlso sx_Seek(s1) Then
                    Dim x5 As String
                    Dim x6 As String
                    x5 = Trim(sx_GetString(StringTable.GetString2(256428)))
                    x6 = Trim(sx_GetString(StringTable.GetString2(256444)))
                    If x5 = "" AndAlso x6 = "" Then
                        Me.txtCEE_DARE_ABB.Text = Trim(sx_GetString(StringTable.GetString2(254814)))
                        Me.txtCEE_DARE_COD_ABB.Text = sx_GetString(StringTable.GetString2(79034))
                    End If
                Else
                    Me.txtCEE_DARE_ABB.Text = ""
                    Me.txtCEE_DARE_COD_ABB.Text = ""
                End If
                If InsCodCEE_Avere.Trim <> "" AndAlso sx_Seek(InsCodCEE_Avere) Then
                    Dim x5 As String
                    Dim x6 As String
                    x5 = Trim(sx_GetString(StringTable.GetString2(256428)))
                    x6 = Trim(sx_GetString(StringTable.GetString2(256444)))
                    If x5 = "" AndAlso x6 = "" Then
                        Me.txtCEE_AVERE.Text = Trim(sx_GetString(StringTable.GetString2(254814)))
                        Me.txtCEE_AVERE_COD.Text = sx_GetString(StringTable.GetString2(79034))
                    End If
                Else
                    Me.txtCEE_AVERE.Text = ""
                    Me.txtCEE_AVERE_COD.Text = ""
                End If
                If s2.Trim <> "" AndAlso sx_Seek(s2) Then
                    Dim x5 As String
                    Dim x6 As String
                    x5 = Trim(sx_GetString(StringTable.GetString2(256428)))
                    x6 = Trim(sx_GetString(StringTable.GetString2(256444)))
                    If x5 = "" AndAlso x6 = "" Then
                        Me.txtCEE_AVERE_ABB.Text = Trim(sx_GetString(StringTable.GetString2(254814)))
                        Me.txtCEE_AVERE_COD_ABB.Text = sx_GetString(StringTable.GetString2(79034))
                    End If
                Else
                    Me.txtCEE_AVERE_ABB.Text = ""
                    Me.txtCEE_AVERE_COD_ABB.Text = ""
                End If
                sx_Close()
            End If
        End If

        ' Group 5 gets a fixed category and no credit-side CEE controls. Every other group
        ' re-enables them, because the same form instance is reused between loads.
        If Val(mskGruppo.Text) = 5 Then
            Me.txtCategoria.Text = StringTable.GetString2(46)
            txtCategoria.CtlEnabled = False
            Me.txtCEE_AVERE.Visible = False
            Me.txtCEE_AVERE_COD.Visible = False
            Me.btnAvere_CEE_ORD.Visible = False

        Else
            txtCategoria.CtlEnabled = True
            Me.txtCEE_AVERE.Visible = True
            Me.txtCEE_AVERE_COD.Visible = True
            Me.btnAvere_CEE_ORD.Visible = True
        End If

        ' For the first two listed groups the ABB frame is hidden only when Val(ClientNote) is
        ' below 16. For the third listed group its visibility is left as it was, and any other
        ' group shows it.
        If mskGruppo.Text = StringTable.GetString2(46092) Or mskGruppo.Text = StringTable.GetString2(44972) Or mskGruppo.Text = StringTable.GetString2(45954) Then
            If Val(AppState.ClientNote) < 16 And mskGruppo.Text <> StringTable.GetString2(45954) Then
                frameAbbCEEAbb.Visible = False
            End If
        Else
            frameAbbCEEAbb.Visible = True
        End If
        ' The 6 or 7 CacheMinutes setting overrides the group rule: the frame is always shown,
        ' with a different caption.
        If AppState.CacheMinutes = 7 Or AppState.CacheMinutes = 6 Then
            frameAbbCEEAbb.Visible = True
            frameAbbCEEAbb.Text = StringTable.GetString2(637752)
        End If

        ' Frame4 is shown only when the method reaches its end; the early exits above leave it
        ' unchanged.
        Me.Frame4.Visible = True
    End Sub

End Class
End Namespace
