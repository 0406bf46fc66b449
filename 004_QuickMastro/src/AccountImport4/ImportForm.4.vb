' Matches each non-empty row of the flexConti grid to an account code and writes the account data
' to the tables opened through BatchRunner. Column 0 must be non-empty; columns 1 to 6 give the
' description, account type, sub-type, sub-account prefix and two tax codes. A code is found by
' seeking the tax codes in the primary area, by a description scan of the tertiary area, or by an
' optional query. Failing those, a new numbered code is allocated. For the two sub-types tested
' through string table entries 58 and 330, the primary record for that code is then created or
' overwritten from columns 5 to 45. After some writes an area is closed,
' LicenseVerifier.RunProcess runs, and the area is reopened before the next row.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Data
Imports Resources2
Imports AmountTools
Imports Formatting
Imports Connections
Imports SessionState
Imports ApolloFormatting
Imports CodeValues

Namespace AccountImport4
    Partial Friend Class ImportForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Returns True only after every row is processed. An empty grid, an invalid type, a
        ''' missing prefix, a declined prompt or a code overflow each return False. All but the
        ''' empty-grid case call sx_CloseAll first, and rows already handled stay written.
        ''' </summary>
        Private Function SynchronizeAccounts() As Boolean

            ' Set True when the primary record for the row's code was not found and a blank one
            ' was appended. This decides whether the area must be closed and reopened after the
            ' commit.
            Dim ftrovato As Boolean
            Dim kCol7 As String
            Dim kCol8 As String
            Dim kCol9 As String
            Dim kCol10 As String
            Dim kCol11 As String
            Dim kCol12 As String
            Dim kCol13 As String
            Dim kCol14 As String
            Dim kCol15 As String
            Dim kCol16 As String
            Dim kCol17 As String
            Dim kCol18 As String
            Dim kCol19 As String
            Dim kCol20 As String
            Dim kCol21 As String
            Dim kCol22 As String
            Dim kCol23 As String
            Dim kCol24 As String
            Dim kCol25 As String
            Dim kCol26 As String
            Dim kCol27 As String
            Dim kCol28 As String
            Dim kCol29 As String
            Dim kCol30 As String
            Dim kCol31 As String
            Dim kCol32 As String
            Dim kCol33 As String
            Dim kCol34 As String
            Dim kCol35 As String
            Dim kCol36 As String
            Dim kCol37 As String
            Dim kCol38 As String
            Dim kCol39 As String
            Dim kCol40 As String
            Dim kCol41 As String
            Dim kCol42 As String
            ' The optional columns 43, 44 and 45 feed these values. They are reset for each
            ' written row, so an absent column writes nothing or an empty value.
            Dim WSerMastro As String
            Dim kSuffDenom As String
            Dim ksottocontoe As String
            Dim kTipoCF As String
            Dim kChiave As String
            Dim DenK0 As String
            Dim kTipoDes As String
            Dim cnma1 As String
            Dim ccv1 As String
            Dim ccv2 As String
            Dim kDenEsist As String
            Dim kNumero As String
            Dim KCodIvApp As String
            Dim KCodiva As String
            Dim kCodiceAnag As String
            ' Initialised because only some branches assign it before it is used as the column 6
            ' value in the query search.
            Dim kCol6 As String = ""

            ' Every early Exit Function leaves this False; only the final assignment reports
            ' success.
            SynchronizeAccounts = False

            _failureCount = 0

            Dim cpn As String
            Dim PrecPercentuale As Integer
            Dim ncont As Integer
            Dim nelem As Integer
            Dim ncol As Integer
            Dim i As Integer
            Dim nRighe As Integer
            Dim kcols As Integer
            Dim ntot As Integer
            ' A per-run snapshot of chkAggiornaConti. It decides whether an account matched by tax
            ' code may have its primary record rewritten.
            Dim aaaggconto As Boolean
            ' Per-row decision whether the primary record is written. Each non-empty row resets it
            ' to True, and later branches can turn it off.
            Dim kggconto As Boolean = False
            Dim kRisp As Short
            Dim GTCf As String
            Dim kMas1 As String
            Dim kMas2 As String
            Dim kMas3 As String
            Dim kMas4 As String
            Dim kcontof As String
            Dim KContoS As String
            Dim kcontoe As String
            Dim ksottoconto As String
            ' True when the row's sub-type is one of the two codes (58 or 330). Only such rows get
            ' a primary record written, and a new account takes the sub-type code as its type.
            Dim ftrovatoGTC As Boolean
            ' True when no existing account matched and a new code must be allocated in the
            ' tertiary area.
            Dim fNuovo As Boolean

            '*****************CANCELLO RIGHE VUOTE DELL'ARRAY******
            With flexConti
                ' After each removal the scan restarts at row 0 because the later rows shift up.
                ' For rows "A", "", "", "B", both blanks are removed at index 1 in turn, and "A"
                ' and "B" remain.
                i = 0
                ncol = .Cols

                Do While True

                    If i > (.RowCount - 1) Then Exit Do

                    If Trim(.TextMatrix(i, 0)) = "" Then
                        .RemoveItem(i)
                        i = 0
                    Else
                        i = i + 1
                    End If
                Loop


                ' An empty grid (RowCount 0) shows a message naming the JSON path or the accounts
                ' path, depending on _isApplyingSettings. It returns False before any table is
                ' opened.
                If .RowCount - 1 < 0 Then
                    If _isApplyingSettings Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(150894) & CType(txtPercorsoJSON, TextBox).Text & StringTable.GetString2(150920), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    Else
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(129744) & CType(txtPercorsoConti, TextBox).Text & StringTable.GetString2(129766), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    End If

                    Exit Function
                End If

                nRighe = .RowCount - 1
                ' The index of the last column as loaded. For a grid of 46 columns kcols is 45,
                ' which lets the optional columns 42 to 45 be read.
                kcols = .Cols - 1
                ' The extra column added here receives each row's resolved account code at 488.
                ' From here on .Cols counts this column too, so the optional-column checks at
                ' 567-574 use kcols.
                .Cols = .Cols + 1

                ' These calls open the work areas selected later in the loop. The same BatchRunner
                ' calls are repeated after a close, to reopen an area.
                BatchRunner.OpenReportOutputTextTable(StringTable.GetString2(70), True)
                BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True)
                BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True)
                labeltop.Text = StringTable.GetString2(130008)
                CType(Me, Form).Text = StringTable.GetString2(130072)
                ' Shows the bar's current position as a whole percentage before the first row is
                ' handled.
                labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                ProgressBar.Refresh()

                ' nelem is a 1-based count of the rows visited. ntot is the last row index, so
                ' ntot + 1 is the row count used for the percentage.
                nelem = 1
                ntot = .RowCount - 1
                ncont = 0
                PrecPercentuale = 0

                ' Read once, so toggling the checkbox during the run has no effect.
                If chkAggiornaConti.Checked Then

                    aaaggconto = True
                Else
                    aaaggconto = False
                End If

                For i = 0 To .RowCount - 1

                    '*******VISUALIZZO LA PERCENTUALE SE NECESSARIO
                    If nelem > 1 Or PrecPercentuale <> ncont Then
                        ' Example: 200 rows give ntot = 199, and at nelem = 50 the value is Int(50
                        ' / 200 * 100) = 25. On the first row the condition is false, since nelem
                        ' = 1 and both counters are 0.
                        ncont = Int(nelem / (ntot + 1) * 100)
                        If ncont = 0 Then ncont = 1
                        If ncont > 100 Then ncont = 100
                        ' The display is redrawn only when progress moves more than 5 points past
                        ' the last shown value, which limits refreshes to about 20 per run.
                        If ncont > PrecPercentuale + 5 Then
                            labeltop.Text = StringTable.GetString2(150972)
                            ' Integer division scales the percentage to the bar's Maximum. For
                            ' Maximum 1000 and ncont 25 the Value becomes 250.
                            ProgressBar.Value = ncont * ProgressBar.Maximum \ 100
                            labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                            PrecPercentuale = ncont
                            Me.Refresh()
                        End If
                    End If

                    '***SE CODICE NON VUOTO
                    cpn = UCase(Trim(.TextMatrix(i, 0)))

                    If cpn <> "" Then
                        .TextMatrix(i, 0) = cpn

                        ' Columns 1, 2, 3, 5 and 6 are uppercased for comparison. The sub-account
                        ' prefix in column 4 is only trimmed.
                        KContoS = UCase(Trim(.TextMatrix(i, 1)))
                        kcontof = UCase(Trim(.TextMatrix(i, 2)))
                        kcontoe = UCase(Trim(.TextMatrix(i, 3)))
                        ksottoconto = Trim(.TextMatrix(i, 4))
                        KCodiva = UCase(Trim(.TextMatrix(i, 5)))
                        KCodIvApp = UCase(Trim(.TextMatrix(i, 6)))

                        ftrovatoGTC = False

                        ' The type must be one of the four accepted codes (46, 94, 100, 58). Any
                        ' other value, including empty, closes all areas and aborts the whole
                        ' import on that row.
                        If kcontof = "" Or (kcontof <> StringTable.GetString2(46) And kcontof <> StringTable.GetString2(94) And kcontof <> StringTable.GetString2(100) And kcontof <> StringTable.GetString2(58)) Then
                            Apollo.ApolloAPI.sx_CloseAll()
                            MsgBoxOverrides.MsgBox(StringTable.GetString2(130124) & kcontof & StringTable.GetString2(130168) & KContoS & StringTable.GetString2(130200), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                            Exit Function
                        End If

                        ' Sub-type 58 with a type other than 46 asks for confirmation, and Cancel
                        ' aborts the whole import.
                        If kcontoe = StringTable.GetString2(58) And kcontof <> StringTable.GetString2(46) Then
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(151036) & KContoS & StringTable.GetString2(151080), MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, StringTable.GetString2(1720)) = vbCancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(130582), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                Exit Function
                            End If
                        End If

                        ' The same confirmation applies to sub-type 330.
                        If kcontoe = StringTable.GetString2(330) And kcontof <> StringTable.GetString2(46) Then
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(151036) & KContoS & StringTable.GetString2(151174), MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, StringTable.GetString2(1720)) = vbCancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(130582), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                Exit Function
                            End If
                        End If

                        If kcontoe = StringTable.GetString2(58) Or kcontoe = StringTable.GetString2(330) Then
                            ftrovatoGTC = True
                        End If

                        kggconto = True
                        kCodiceAnag = ""

                        ' The tax-code lookup runs only for the two special sub-types and only
                        ' when at least one tax code is given. kTipoCF becomes a key prefix chosen
                        ' by the sub-type.
                        If (KCodiva <> "" Or KCodIvApp <> "") And (kcontoe = StringTable.GetString2(58) Or kcontoe = StringTable.GetString2(330)) Then
                            If kcontoe = StringTable.GetString2(58) Then
                                kTipoCF = StringTable.GetString2(16796)
                            Else
                                kTipoCF = StringTable.GetString2(16802)
                            End If

                            kCodiceAnag = ""

                            ' A code counts only at 10 or more characters for column 5 or 8 or
                            ' more for column 6. Column 6 is used only when column 5 is too short.
                            ' For column 5 "123" and column 6 "12345678" the key is kTipoCF &
                            ' column 6 on tag 151274. When both are long enough, column 5 on tag
                            ' 46454 wins.
                            If Len(KCodiva) >= 10 Or Len(KCodIvApp) >= 8 Then
                                If Len(KCodiva) < 10 And Len(KCodIvApp) >= 8 Then
                                    kChiave = kTipoCF & KCodIvApp
                                    Apollo.ApolloAPI.sx_Select(BatchRunner.PrimaryPosition)
                                    Apollo.ApolloAPI.sx_SetOrder(sx_TagArea(StringTable.GetString2(151274)))
                                Else
                                    kChiave = kTipoCF & KCodiva
                                    Apollo.ApolloAPI.sx_Select(BatchRunner.PrimaryPosition)
                                    Apollo.ApolloAPI.sx_SetOrder(sx_TagArea(StringTable.GetString2(46454)))
                                End If

                                ' A non-zero seek is treated as found. The record's code becomes
                                ' the row's account and its description is kept for the name
                                ' check.
                                If Apollo.ApolloAPI.sx_Seek(kChiave) <> 0 Then
                                    kCodiceAnag = sx_GetString(StringTable.GetString2(103644)).Trim
                                    DenK0 = sx_GetString(StringTable.GetString2(31548)).Trim

                                    ' With updates enabled, every path here leaves kggconto True.
                                    ' The 50-character padded comparison only decides the
                                    ' description kind. With updates off, kggconto becomes False
                                    ' and the matched record is not rewritten.
                                    If aaaggconto Then
                                        If Not chkIgnoraVariazDenomiazione.Checked Then
                                            If Mid(DenK0 & Space(50), 1, 50) <> Mid(KContoS & Space(50), 1, 50) Then
                                                If kcontoe = StringTable.GetString2(58) Then
                                                    kTipoDes = StringTable.GetString2(130724)
                                                Else
                                                    kTipoDes = StringTable.GetString2(122776)
                                                End If

                                                If Not aaaggconto Then
                                                    kRisp = CShort(MsgBoxOverrides.MsgBox(StringTable.GetString2(130742) & kTipoDes & StringTable.GetString2(1866) & KContoS & StringTable.GetString2(130752) & DenK0 & StringTable.GetString2(130886), MsgBoxStyle.YesNo + MsgBoxStyle.Question, StringTable.GetString2(1720)))
                                                    If kRisp = vbYes Then kggconto = True
                                                    If kRisp = vbNo Then kggconto = False
                                                Else
                                                    kggconto = True
                                                End If
                                            End If
                                        Else
                                            kggconto = True
                                        End If
                                    Else
                                        kggconto = False
                                    End If
                                Else
                                    ' No tax-code match: kCodiceAnag stays empty and the
                                    ' description search below runs instead.
                                    kCodiceAnag = ""
                                End If
                            End If
                        End If

                        ' The account is known from the tax-code match. The four master fields are
                        ' copied from its tertiary record, and the primary record is checked to
                        ' exist.
                        If kCodiceAnag <> "" Then
                            If aaaggconto Then kggconto = True
                            fNuovo = False
                            GTCf = kCodiceAnag
                            kMas1 = ""
                            kMas2 = ""
                            kMas3 = ""
                            kMas4 = ""

                            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                            Apollo.ApolloAPI.sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))

                            ' A missing tertiary record only shows a message. The row continues
                            ' with empty master values.
                            If Apollo.ApolloAPI.sx_Seek(GTCf) = 0 Then
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(131008) & GTCf & StringTable.GetString2(131100), MsgBoxStyle.Information, StringTable.GetString2(1720))
                            Else
                                kMas1 = sx_GetString(StringTable.GetString2(131136)).Trim
                                kMas2 = sx_GetString(StringTable.GetString2(131148)).Trim
                                kMas3 = sx_GetString(StringTable.GetString2(151282)).Trim
                                kMas4 = sx_GetString(StringTable.GetString2(151304)).Trim
                            End If

                            Apollo.ApolloAPI.sx_Select(BatchRunner.PrimaryPosition)
                            Apollo.ApolloAPI.sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))

                            If Apollo.ApolloAPI.sx_Seek(GTCf) = 0 Then
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(131008) & GTCf & StringTable.GetString2(131160), MsgBoxStyle.Information, StringTable.GetString2(1720))
                            End If
                        Else
                            ' No tax-code match, so the tertiary area is searched by description
                            ' on tag 30080. kCol6 starts from the uppercased column 6.
                            fNuovo = False
                            kCol6 = KCodIvApp

                            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                            Apollo.ApolloAPI.sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))

                            ' The key is padded to 45 characters to match the index key. Records
                            ' are then walked in index order while the descriptions stay equal.
                            If Apollo.ApolloAPI.sx_Seek(Mid(KContoS & Space(45), 1, 45)) <> 0 Then
                                Do
                                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)

                                    GTCf = sx_GetString(StringTable.GetString2(127532)).Trim
                                    DenK0 = UCase(sx_GetString(StringTable.GetString2(44606)).Trim)
                                    cnma1 = UCase(sx_GetString(StringTable.GetString2(127542)).Trim)

                                    ' The first 50 padded characters are compared, so trailing
                                    ' spaces and length differences up to 50 do not count.
                                    If Mid(DenK0 & Space(50), 1, 50) = Mid(KContoS & Space(50), 1, 50) Then
                                        Dim fprob2 As Boolean = False

                                        ' In VB And binds tighter than Or. A special row matches
                                        ' only an account whose type field equals the row's own
                                        ' sub-type.
                                        If kcontoe = StringTable.GetString2(58) And cnma1 = StringTable.GetString2(58) Or kcontoe = StringTable.GetString2(330) And cnma1 = StringTable.GetString2(330) Then
                                            ' The tax codes are re-read trimmed but not
                                            ' uppercased, so the comparisons below use the values
                                            ' as typed.
                                            KCodiva = Trim(.TextMatrix(i, 5))
                                            kCol6 = Trim(.TextMatrix(i, 6))

                                            Apollo.ApolloAPI.sx_Select(BatchRunner.PrimaryPosition)
                                            Apollo.ApolloAPI.sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))

                                            If Apollo.ApolloAPI.sx_Seek(GTCf) <> 0 Then
                                                ccv1 = sx_GetString(StringTable.GetString2(131222)).Trim
                                                ccv2 = sx_GetString(StringTable.GetString2(131230)).Trim

                                                ' A conflict arises when one side has a tax code and
                                                ' the other lacks it, for either pair (ccv1 with
                                                ' column 6, ccv2 with column 5). For example, a
                                                ' stored ccv1 "X" with an empty column 6 sets
                                                ' fprob2, and the scan moves on to the next record
                                                ' with the same name.
                                                If ccv1.Trim <> "" And KCodIvApp.Trim = "" Or ccv2.Trim <> "" And KCodiva.Trim = "" Then
                                                    fprob2 = True
                                                End If

                                                If ccv1.Trim = "" And KCodIvApp.Trim <> "" Or ccv2.Trim = "" And KCodiva.Trim <> "" Then
                                                    fprob2 = True
                                                End If

                                                ' Both sides have a code but they differ: the user
                                                ' is asked, and No closes everything and aborts the
                                                ' import.
                                                If Not fprob2 Then
                                                    If Trim(kCol6) <> "" And ccv1 <> "" Then
                                                        If Trim(kCol6) <> ccv1 Then
                                                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(131238) & GTCf & StringTable.GetString2(480) & DenK0 & StringTable.GetString2(131368) & kCol6 & StringTable.GetString2(151326) & Space(7) & StringTable.GetString2(480) & KContoS & StringTable.GetString2(131368) & ccv1 & StringTable.GetString2(131434), MsgBoxStyle.YesNo + MsgBoxStyle.Information, StringTable.GetString2(1720)) = vbNo Then
                                                                Apollo.ApolloAPI.sx_CloseAll()
                                                                Exit Function
                                                            End If
                                                        End If
                                                    End If

                                                    If KCodiva <> "" And ccv2 <> "" Then
                                                        If Trim(KCodiva) <> ccv2 Then
                                                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(131558) & GTCf & StringTable.GetString2(480) & DenK0 & StringTable.GetString2(151372) & KCodiva & StringTable.GetString2(151326) & Space(7) & StringTable.GetString2(480) & KContoS & StringTable.GetString2(151372) & ccv2 & StringTable.GetString2(131434), MsgBoxStyle.YesNo + MsgBoxStyle.Information, StringTable.GetString2(1720)) = vbNo Then
                                                                Apollo.ApolloAPI.sx_CloseAll()
                                                                Exit Function
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If

                                            ' Reselects the tertiary area so that the Skip below
                                            ' continues the description scan rather than moving in
                                            ' the primary area.
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)

                                            ' A name match without a tax-code conflict reuses this
                                            ' account and ends the scan.
                                            If Not fprob2 Then
                                                fNuovo = False
                                                Exit Do
                                            End If
                                        End If

                                        ' For non-special sub-types a description match alone is
                                        ' enough to reuse the account.
                                        If kcontoe <> StringTable.GetString2(330) And kcontoe <> StringTable.GetString2(58) And Not fprob2 Then
                                            fNuovo = False
                                            Exit Do
                                        End If
                                    End If

                                    ' Once the current record's description no longer equals the
                                    ' row's, the ordered scan has passed all candidates, and a new
                                    ' account is needed.
                                    If DenK0 <> KContoS Then
                                        fNuovo = True
                                        Exit Do
                                    End If

                                    ' The end of the table also ends the scan without a match.
                                    Apollo.ApolloAPI.sx_Skip(1)

                                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                                        fNuovo = True
                                        Exit Do
                                    End If

                                Loop

                            Else
                                ' The description seek failed outright, so a new account is
                                ' needed.
                                fNuovo = True
                                kCol6 = KCodIvApp
                            End If

                            If fNuovo Then
                                ' When chkRicercaClientiNeiMastri is checked, special rows get one
                                ' more search before a new code is allocated. With both tax codes
                                ' given, a query on both runs in the primary area. With one code,
                                ' seeks run on column 6 first, then column 5. With neither, the
                                ' tertiary area is queried by description.
                                If ftrovatoGTC AndAlso chkRicercaClientiNeiMastri.Checked Then
                                    Dim kQuery As String = ""
                                    ' kCol6 holds column 6 uppercased, or as typed if the
                                    ' description scan re-read it.
                                    Dim kQCodIvApp As String = kCol6
                                    Dim kQCodiva As String = KCodiva
                                    ' The key prefix here follows the row's code, as for kTipoCF
                                    ' above.
                                    Dim kQTipo As String = If(kcontoe = StringTable.GetString2(58), StringTable.GetString2(16796), StringTable.GetString2(16802))
                                    Dim kQTrovato As String = ""

                                    If kQCodIvApp <> "" Or kQCodiva <> "" Then
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.PrimaryPosition)

                                        If kQCodiva.Trim <> "" And kQCodIvApp.Trim <> "" Then
                                            Apollo.ApolloAPI.sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                                            ' Values go through AppHelpers.EscapeQueryValue before
                                            ' being placed inside the query text. The code then
                                            ' reads from the current record when the query count
                                            ' is above zero.
                                            kQuery = StringTable.GetString2(151396) & AppHelpers.EscapeQueryValue(kQCodIvApp) & StringTable.GetString2(151432) & AppHelpers.EscapeQueryValue(kQCodiva.Trim) & StringTable.GetString2(151490)
                                            Dim nQuery As Integer = Apollo.ApolloAPI.sx_Query(kQuery)
                                            Dim nRec As Integer = Apollo.ApolloAPI.sx_QueryRecCount()
                                            If nRec > 0 Then kQTrovato = sx_GetString(StringTable.GetString2(103644))
                                        Else
                                            If kQCodIvApp <> "" Then
                                                Apollo.ApolloAPI.sx_SetOrder(sx_TagArea(StringTable.GetString2(151274)))
                                                ' These seeks use the same type prefix and index
                                                ' tags as the tax-code lookup, but without the
                                                ' length thresholds.
                                                If Apollo.ApolloAPI.sx_Seek(kQTipo & kQCodIvApp) <> 0 Then kQTrovato = sx_GetString(StringTable.GetString2(103644))
                                            End If

                                            If kQCodiva <> "" And kQTrovato = "" Then
                                                Apollo.ApolloAPI.sx_SetOrder(sx_TagArea(StringTable.GetString2(46454)))
                                                If Apollo.ApolloAPI.sx_Seek(kQTipo & kQCodiva) <> 0 Then kQTrovato = sx_GetString(StringTable.GetString2(103644))
                                            End If
                                        End If
                                    Else
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                        Apollo.ApolloAPI.sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                                        kQuery = StringTable.GetString2(151502)
                                        kQuery = kQuery & StringTable.GetString2(151536) & AppHelpers.EscapeQueryValue(KContoS) & StringTable.GetString2(151490)
                                        Dim nQuery As Integer = Apollo.ApolloAPI.sx_Query(kQuery)
                                        Dim nRec As Integer = Apollo.ApolloAPI.sx_QueryRecCount()
                                        If nRec > 0 Then kQTrovato = sx_GetString(StringTable.GetString2(127532))
                                    End If

                                    ' A hit cancels allocation, and the found code becomes the
                                    ' row's account.
                                    If kQTrovato <> "" Then
                                        fNuovo = False
                                        GTCf = kQTrovato
                                    End If
                                End If
                            End If

                            ' Allocation needs a 3-character sub-account prefix; a prefix of any
                            ' other length aborts with a message. The master fields come from the
                            ' prefix's record, and the first candidate code is the prefix plus the
                            ' starting suffix.
                            If fNuovo Then
                                kggconto = True

                                If ksottoconto <> "" And Len(ksottoconto) = 3 Then
                                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportOutputTextArea)

                                    If Apollo.ApolloAPI.sx_Seek(ksottoconto) <> 0 Then
                                        kMas1 = sx_GetString(StringTable.GetString2(131688)).Trim
                                        kMas2 = sx_GetString(StringTable.GetString2(131700)).Trim
                                        kMas3 = sx_GetString(StringTable.GetString2(151282)).Trim
                                        kMas4 = sx_GetString(StringTable.GetString2(151304)).Trim

                                        ' The candidate code is the prefix followed by four
                                        ' characters, which is why the number is read with
                                        ' Mid(GTCf, 4, 4).
                                        GTCf = ksottoconto & StringTable.GetString2(131712)

                                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                        Apollo.ApolloAPI.sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))

                                        ' A code not yet in the tertiary area is appended and
                                        ' taken. An existing record whose description equals the
                                        ' placeholder value (127722) is reused in place. Any other
                                        ' record advances the number by one via
                                        ' AmountFormatter.IncrementNumber.
                                        Do
                                            If Not Apollo.ApolloAPI.sx_Seek(GTCf) Then
                                                Apollo.ApolloAPI.sx_AppendBlank()
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(127532), 1024, ByteConverter.ToDefaultBytes(GTCf))
                                                Exit Do
                                            End If

                                            kDenEsist = sx_GetString(StringTable.GetString2(44606)).Trim

                                            If kDenEsist = StringTable.GetString2(127722) Then
                                                Exit Do
                                            End If

                                            kNumero = AmountFormatter.IncrementNumber(Mid(GTCf, 4, 4), False)

                                            ' A result of -1 ends the whole import after closing
                                            ' all areas, with no message.
                                            If Val(kNumero) = -1 Then
                                                Apollo.ApolloAPI.sx_CloseAll()
                                                Exit Function
                                            End If

                                            GTCf = ksottoconto & kNumero
                                        Loop
                                    Else
                                        Apollo.ApolloAPI.sx_CloseAll()
                                        MsgBoxOverrides.MsgBox(StringTable.GetString2(131724) & ksottoconto & StringTable.GetString2(131766), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                        Exit Function
                                    End If
                                Else
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(131890) & KContoS & StringTable.GetString2(131986), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                    Exit Function
                                End If
                            End If
                        End If

                        ' A reused account keeps its primary record untouched unless
                        ' chkAggiornaConti_JSON is checked. This overrides the earlier kggconto
                        ' decision.
                        If Not fNuovo Then
                            If Not chkAggiornaConti_JSON.Checked Then
                                kggconto = False
                            End If
                        End If

                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                        .TextMatrix(i, .Cols - 1) = GTCf

                        ' New accounts are written over the current tertiary record, either the
                        ' appended one or the reused placeholder. Indexes are closed before the
                        ' writes. The record gets the code, the uppercased description, zeroed
                        ' amounts, the type and the master fields.
                        If fNuovo Then
                            Apollo.ApolloAPI.sx_CloseIndexes()
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(127532), 1024, ByteConverter.ToDefaultBytes(GTCf))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(44606), 1024, ByteConverter.ToDefaultBytes(UCase(KContoS)))
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(127554), 0)
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(127564), 0)
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(127574), 0)
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(127584), 0)
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(127542), 1024, ByteConverter.ToDefaultBytes(kcontof))

                            ' For special rows the type field is written a second time with the
                            ' sub-type code, so that value replaces kcontof.
                            If ftrovatoGTC Then
                                If kcontoe = StringTable.GetString2(58) Then
                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(127542), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(58)))
                                Else
                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(127542), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(330)))
                                End If
                            End If

                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(127594), 0)
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(127614), 0)
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(131136), 1024, ByteConverter.ToDefaultBytes(kMas1))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(131148), 1024, ByteConverter.ToDefaultBytes(kMas2))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(151282), 1024, ByteConverter.ToDefaultBytes(kMas3))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(151304), 1024, ByteConverter.ToDefaultBytes(kMas4))
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(132046), 0)
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132070), 1024, ByteConverter.ToDefaultBytes(""))
                            ' After the commit the area is closed and RunProcess runs.
                            ' OpenReportTertiaryTable then reopens it, so later seeks work on a
                            ' freshly opened area rather than one with closed indexes.
                            Apollo.ApolloAPI.sx_Commit()
                            Apollo.ApolloAPI.sx_Close()

                            LicenseVerifier.RunProcess(AppState.ReportTargetText, False, False, False)
                            BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True)
                        End If

                        ' Only special rows that passed the kggconto checks get their primary
                        ' record created or rewritten from the remaining columns.
                        If ftrovatoGTC And kggconto Then
                            WSerMastro = ""
                            kSuffDenom = ""
                            ksottocontoe = ""

                            '****************CARICO LE VARIABILI DELLA RIGA
                            KCodiva = UCase(NormalizeField(.TextMatrix(i, 5)))
                            kCol6 = NormalizeField(.TextMatrix(i, 6))
                            kCol7 = NormalizeField(.TextMatrix(i, 7))
                            kCol8 = NormalizeField(.TextMatrix(i, 8))
                            kCol9 = NormalizeField(.TextMatrix(i, 9))
                            kCol10 = NormalizeField(.TextMatrix(i, 10))
                            kCol11 = NormalizeField(.TextMatrix(i, 11))
                            kCol12 = NormalizeField(.TextMatrix(i, 12))
                            kCol13 = NormalizeField(.TextMatrix(i, 13))
                            kCol14 = AppHelpers.CleanText(NormalizeField(.TextMatrix(i, 14)))
                            kCol15 = NormalizeField(.TextMatrix(i, 15))
                            kCol16 = NormalizeField(.TextMatrix(i, 16))
                            kCol17 = NormalizeField(.TextMatrix(i, 17))
                            kCol18 = NormalizeField(.TextMatrix(i, 18))
                            kCol19 = NormalizeField(.TextMatrix(i, 19))
                            kCol20 = NormalizeField(.TextMatrix(i, 20))
                            kCol21 = NormalizeField(.TextMatrix(i, 21))
                            kCol22 = NormalizeField(.TextMatrix(i, 22))
                            kCol23 = NormalizeField(.TextMatrix(i, 23))
                            kCol24 = NormalizeField(.TextMatrix(i, 24))
                            kCol25 = NormalizeField(.TextMatrix(i, 25))
                            kCol26 = NormalizeField(.TextMatrix(i, 26))
                            kCol27 = NormalizeField(.TextMatrix(i, 27))
                            kCol28 = NormalizeField(.TextMatrix(i, 28))
                            kCol29 = NormalizeField(.TextMatrix(i, 29))
                            kCol30 = NormalizeField(.TextMatrix(i, 30))
                            kCol31 = NormalizeField(.TextMatrix(i, 31))
                            kCol32 = NormalizeField(.TextMatrix(i, 32))
                            kCol33 = NormalizeField(.TextMatrix(i, 33))
                            kCol34 = NormalizeField(.TextMatrix(i, 34))
                            kCol35 = NormalizeField(.TextMatrix(i, 35))
                            kCol36 = NormalizeField(.TextMatrix(i, 36))
                            kCol37 = NormalizeField(.TextMatrix(i, 37))
                            kCol38 = NormalizeField(.TextMatrix(i, 38))
                            kCol39 = NormalizeField(.TextMatrix(i, 39))
                            kCol40 = NormalizeField(.TextMatrix(i, 40))
                            kCol41 = NormalizeField(.TextMatrix(i, 41))
                            ' kCol42 defaults to entry 16802 when the grid lacks column 42. An
                            ' empty value or one above 8 becomes entry 360: "9" becomes 360, "3"
                            ' is kept, and non-numeric text is kept since Val gives 0.
                            kCol42 = StringTable.GetString2(16802)
                            If kcols >= 42 Then
                                kCol42 = Trim(.TextMatrix(i, 42))
                                If kCol42 = "" Or Val(kCol42) > 8 Then kCol42 = StringTable.GetString2(360)
                            End If

                            ' These columns are read only when the grid has them. Column 45 is
                            ' also used only when _isApplyingSettings is set.
                            If kcols >= 43 Then WSerMastro = Trim(.TextMatrix(i, 43))
                            If kcols >= 44 Then kSuffDenom = Trim(.TextMatrix(i, 44))
                            If kcols >= 45 And _isApplyingSettings Then ksottocontoe = Trim(.TextMatrix(i, 45))

                            ftrovato = False
                            Apollo.ApolloAPI.sx_Select(BatchRunner.PrimaryPosition)
                            Apollo.ApolloAPI.sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))

                            ' A missing code appends a blank record. An existing one has its
                            ' indexes closed before being overwritten in place.
                            If Apollo.ApolloAPI.sx_Seek(GTCf) = 0 Then
                                Apollo.ApolloAPI.sx_AppendBlank()
                                ftrovato = True
                            Else
                                Apollo.ApolloAPI.sx_CloseIndexes()
                            End If

                            ' Most fields are overwritten unconditionally, and two are always
                            ' cleared. Columns 14, 30, 44 and 43 are written only when non-empty,
                            ' so an update keeps the stored values for those when the grid leaves
                            ' them blank.
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(103644), 1024, ByteConverter.ToDefaultBytes(GTCf))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31548), 1024, ByteConverter.ToDefaultBytes(KContoS))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31592), 1024, ByteConverter.ToDefaultBytes(kCol6))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31608), 1024, ByteConverter.ToDefaultBytes(kCol8))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31624), 1024, ByteConverter.ToDefaultBytes(kCol9))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31632), 1024, ByteConverter.ToDefaultBytes(kCol10))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31616), 1024, ByteConverter.ToDefaultBytes(kCol11))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(151604), 1024, ByteConverter.ToDefaultBytes(ksottocontoe))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94174), 1024, ByteConverter.ToDefaultBytes(kCol42))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31600), 1024, ByteConverter.ToDefaultBytes(KCodiva))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94182), 1024, ByteConverter.ToDefaultBytes(UCase(kCol12)))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31566), 1024, ByteConverter.ToDefaultBytes(""))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31582), 1024, ByteConverter.ToDefaultBytes(UCase(kCol7)))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132088), 1024, ByteConverter.ToDefaultBytes(UCase(kCol18)))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132102), 1024, ByteConverter.ToDefaultBytes(UCase(kCol19)))
                            If kCol14.Trim <> "" Then
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132118), 1024, ByteConverter.ToDefaultBytes(UCase(kCol14)))
                            End If
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132132), 1024, ByteConverter.ToDefaultBytes(kCol15))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132142), 1024, ByteConverter.ToDefaultBytes(kCol16))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132162), 1024, ByteConverter.ToDefaultBytes(kCol17))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132184), 1024, ByteConverter.ToDefaultBytes(kCol13))
                            ' Column 20 goes through DataHelper.EncodeField before it is stored.
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(9258), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(kCol20)))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(85588), 1024, ByteConverter.ToDefaultBytes(kCol21))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132194), 1024, ByteConverter.ToDefaultBytes(kCol22))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132216), 1024, ByteConverter.ToDefaultBytes(kCol23))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132238), 1024, ByteConverter.ToDefaultBytes(kCol24))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132260), 1024, ByteConverter.ToDefaultBytes(kCol25))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(85936), 1024, ByteConverter.ToDefaultBytes(""))
                            If kCol30 <> "" Then
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94300), 1024, ByteConverter.ToDefaultBytes(kCol30))
                            End If
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(91178), 1024, ByteConverter.ToDefaultBytes(kCol31))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(91198), 1024, ByteConverter.ToDefaultBytes(kCol32))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94042), 1024, ByteConverter.ToDefaultBytes(kCol33))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94084), 1024, ByteConverter.ToDefaultBytes(kCol34))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94108), 1024, ByteConverter.ToDefaultBytes(kCol35))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94064), 1024, ByteConverter.ToDefaultBytes(kCol36))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94212), 1024, ByteConverter.ToDefaultBytes(UCase(kCol38)))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(85458), 1024, ByteConverter.ToDefaultBytes(kCol39))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(9270), 1024, ByteConverter.ToDefaultBytes(kCol40))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(9280), 1024, ByteConverter.ToDefaultBytes(kCol41))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94190), 1024, ByteConverter.ToDefaultBytes(UCase(kCol37)))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(9280), 1024, ByteConverter.ToDefaultBytes(kCol41))
                            If kSuffDenom.Trim <> "" Then
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132338), 1024, ByteConverter.ToDefaultBytes(kSuffDenom))
                            End If
                            If Trim(WSerMastro) <> "" Then
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94270), 1024, ByteConverter.ToDefaultBytes(WSerMastro))
                            End If

                            ' An overwritten existing record closes the area, runs RunProcess on
                            ' AppState.WebsiteUrl and reopens through RunOrderedPageBatch. An
                            ' appended record leaves the area open.
                            Apollo.ApolloAPI.sx_Commit()

                            If Not ftrovato Then
                                Apollo.ApolloAPI.sx_Close()
                                LicenseVerifier.RunProcess(AppState.WebsiteUrl, False, False, False)
                                BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True)
                            End If
                        End If
                    End If

                    ' Each row ends with the tertiary area selected, the state the next row's
                    ' seeks start from.
                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                    nelem = nelem + 1
                Next

                ' All areas are closed after the last row. RunProcess then runs once more before
                ' success is reported.
                Apollo.ApolloAPI.sx_CloseAll()
            End With

            LicenseVerifier.RunProcess(AppState.WebsiteUrl, False, False, False)

            SynchronizeAccounts = True

        End Function
    End Class
End Namespace
