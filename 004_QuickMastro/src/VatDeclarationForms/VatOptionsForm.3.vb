' Builds a new company from the values on this VAT options form. One long function checks the
' input, creates the company folder tree and copies regime-specific files into it. It then writes
' the chosen settings into several tables through ApolloAPI record calls. The sx_ calls act on the
' table that the preceding Data.BatchRunner open call left current, at the record chosen by sx_Go,
' until sx_Close, so statement order decides which table and record each field lands in. Three
' AppState values are pointed at the new company during setup and put back near the end. Layout
' forms then run for four steps before the function returns -1 or 0.
Imports System.IO
Imports Apollo
Imports ApolloFormatting
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace VatDeclarationForms
    Partial Friend Class VatOptionsForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Creates and configures a new company from this form. Returns -1 when a check or a step
        ''' fails; the form then stays visible. Returns 0 when every step completes. Any
        ''' runtime error goes to ChkErr. There, Resume Next carries on with the statement after the
        ''' failing one, so later steps still run.
        ''' </summary>
        Private Function RunVatExport() As Short
            ' Stays empty unless the grid is visible, and DeployProfileFiles receives it as it is,
            ' just like vAnnoSelezione.
            Dim cap As String = ""
            Dim i As Integer
            Dim vTipoDoc As String, vTipoNum As String, vProgNum As String
            Dim vDirectory As String, vDirectoryDest As String
            Dim c As String, vSiglaAzd As String, vDescriAzd As String, RegimeIVA As String
            Dim PeriodoIVA As String, PianoContiUsato As String
            Dim Anno As String
            Dim vAnnoSelezione As String = "", vAnnoIntero As String
            Dim vFrom As String, vTo As String, strTipoDocumento As String
            Dim vPlafond As String, vRegForfetario As String, vRegimeFlag As String, vPeriodo As String
            Dim vRiga As Integer, vLayoutPath As String, vLayout As Integer
            On Error GoTo ChkErr
            ' Writing the upper-cased text back means the text box, vSiglaAzd and the folder name
            ' built below all share one case; the value is upper-cased again before it is stored.
            txtSiglaAZD.Text = UCase(txtSiglaAZD.Text)
            vSiglaAzd = txtSiglaAZD.Text
            vDescriAzd = Me.txtDescriAZD.Text
            ' Only the leading characters of each combo entry are used as codes: text beginning
            ' with "7 " gives RegimeIVA "7" after Trim, while PeriodoIVA and PianoContiUsato keep
            ' one character. The many Val(RegimeIVA) tests below turn the code back into a number.
            RegimeIVA = Trim(Mid(Me.comboRegIVA.Text, 1, 2))
            PeriodoIVA = Mid(Me.comboPeriodoIVA.Text, 1, 1)
            PianoContiUsato = Mid(Me.comboPianoConti.Text, 1, 1)
            ' The company folder path joins the client code, the client region, the trimmed
            ' abbreviation and a fixed suffix directly, with nothing inserted between them.
            c = AppState.ClientCode & AppState.ClientRegion & Trim(vSiglaAzd) & StringTable.GetString2(423406)

            ' An existing folder means the abbreviation is already in use. Stopping here, before
            ' anything is created or the form is hidden, leaves that company untouched.
            If Directory.Exists(c) Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(423418), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Return -1
            End If

            ' Anno keeps the third and fourth characters of the year, so "2024" gives "24". It is
            ' appended to folder and file names and later becomes AppState.ClientNote.
            Anno = Mid(Me.txtAnno.Text, 3, 2)
            If Me.FlexGrid.Visible = True Then
                ' The selected grid cell supplies a source: its first eight characters, trimmed,
                ' plus a suffix. vAnnoSelezione takes its two-digit year the same way Anno does.
                cap = Trim(Mid(Me.FlexGrid.TextMatrix(Me.FlexGrid.CurrentCell.RowIndex, Me.FlexGrid.CurrentCell.ColumnIndex), 1, 8)) & StringTable.GetString2(313882)
                vAnnoSelezione = Mid(Me.txtAnnoSelezione.Text, 3, 2)
            End If
            ' For a fiscal year that is not the calendar year, the entered year must equal
            ' characters 7 to 10 of the start date, which hold the year in a dd/mm/yyyy text. Year
            ' 2023 with start "01/07/2023" passes; with "01/07/2024" it is rejected. A non-numeric
            ' part gives Val 0 and fails the match.
            If Me.chkAnnoSolare.Checked = False Then
                Dim vAnno, vIniAnno, vFinAnno As Integer
                vAnno = Val(Me.txtAnno.Text)
                vIniAnno = Val(Mid(Me.txtInizioAnno.Text, 7, 4))
                vFinAnno = Val(Mid(Me.txtFineAnno.Text, 7, 4))
                If vAnno <> vIniAnno Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(423568) & Str(vIniAnno) & StringTable.GetString2(678), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    Return -1
                End If
            End If
            ' This date check runs after the year match above, so a malformed start date can
            ' already fail there with the year message first.
            If Not IsDate(Me.txtInizioAnno.Text) Or Not IsDate(Me.txtFineAnno.Text) Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(423724), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Return -1
            End If

            ' The checks run one after another and stop at the first failure, so each attempt
            ' shows a single message.
            If Len(Trim(Me.txtSiglaAZD.Text)) = 0 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(423920), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Return -1
            End If
            If Len(Trim(Me.txtDescriAZD.Text)) = 0 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(424092), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Return -1
            End If
            ' The year must lie between 2002 and 2040 inclusive. An empty or non-numeric year
            ' gives Val 0 and is rejected.
            If Val(Me.txtAnno.Text) < 2002 Or Val(Me.txtAnno.Text) > 2040 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(424250), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Return -1
            End If

            ' The form stays hidden while files and tables change, and each return path below
            ' calls Me.Show to bring it back.
            Me.Hide()

            ' The existence test uses c plus a further suffix when the upper-cased path ends with
            ' the suffix added when c was built; otherwise it tests c itself. The subfolders are
            ' still built from c.
            Dim vOldSiglaComplete As String = c
            If UCase(c).EndsWith(StringTable.GetString2(423406)) Then
                vOldSiglaComplete = c & StringTable.GetString2(37208)
            End If

            ' The root and its subfolders are created together. One subfolder name ends in Anno,
            ' so it belongs to the year being set up.
            If Not Directory.Exists(vOldSiglaComplete) Then
                MkDir(vOldSiglaComplete)
                MkDir(c & StringTable.GetString2(424482))
                MkDir(c & StringTable.GetString2(424492))
                MkDir(c & StringTable.GetString2(424512))
                MkDir(c & StringTable.GetString2(424534) & Anno)
                MkDir(c & StringTable.GetString2(424558))
                MkDir(c & StringTable.GetString2(424570))
            End If

            Dim filePath As String
            ' If a file already exists at this path in the new folder, setup cannot go on. The
            ' whole folder tree is then removed recursively so a later attempt does not stop at
            ' the existence check at the top.
            filePath = c & StringTable.GetString2(37208) & AppState.ReportSourceText & StringTable.GetString2(424590)
            If File.Exists(filePath) Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(424606) & c & StringTable.GetString2(424710), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Me.Show()
                Directory.Delete(c, True)
                Return -1
            End If

            ' DeployProfileFiles signals failure with -1. sx_CloseAll releases any open tables
            ' before the folder is deleted, and deleting the folder lets the same abbreviation be
            ' tried again.
            If App.Deployment.FileDeployer.DeployProfileFiles(cap, vSiglaAzd, vAnnoSelezione, Anno, PianoContiUsato, c) = -1 Then
                ApolloAPI.sx_CloseAll()
                Me.Show()
                MsgBoxOverrides.MsgBox(StringTable.GetString2(424978), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Directory.Delete(c, True)
                Return -1
            End If

            ' Regime 4 with one chart-of-accounts code copies five files from a shared source
            ' folder. Each destination name inserts Anno before the common suffix, so different
            ' years keep separate copies, and True lets a copy overwrite a file already deployed.
            If Val(RegimeIVA) = 4 And PianoContiUsato = StringTable.GetString2(16796) Then
                ' A missing source folder does not stop setup: after the notice, GoTo Primanota4
                ' skips only these copies, and the next regime block still runs.
                If Not Directory.Exists(AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(425030)) Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(425050), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    GoTo Primanota4
                End If
                ' Copies happen only when the two-digit year is above 8: "24" gives 24 and copies,
                ' while "05" gives 5 and skips them.
                If Val(Anno) > 8 Then
                    vDirectory = AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(425128) & AppState.SupportEmail & StringTable.GetString2(90252)
                    vDirectoryDest = c & StringTable.GetString2(37208) & AppState.SupportEmail & Anno & StringTable.GetString2(90252)
                    File.Copy(vDirectory, vDirectoryDest, True)
                    vDirectory = AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(425128) & AppState.ReportTargetText & StringTable.GetString2(90252)
                    vDirectoryDest = c & StringTable.GetString2(37208) & AppState.ReportTargetText & Anno & StringTable.GetString2(90252)
                    File.Copy(vDirectory, vDirectoryDest, True)
                    vDirectory = AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(425128) & AppState.WebsiteUrl & StringTable.GetString2(90252)
                    vDirectoryDest = c & StringTable.GetString2(37208) & AppState.WebsiteUrl & Anno & StringTable.GetString2(90252)
                    File.Copy(vDirectory, vDirectoryDest, True)
                    vDirectory = AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(425128) & AppState.FormSubheadText & StringTable.GetString2(90252)
                    vDirectoryDest = c & StringTable.GetString2(37208) & AppState.FormSubheadText & Anno & StringTable.GetString2(90252)
                    File.Copy(vDirectory, vDirectoryDest, True)
                    vDirectory = AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(425128) & AppState.ExtraArchiveName & StringTable.GetString2(90252)
                    vDirectoryDest = c & StringTable.GetString2(37208) & AppState.ExtraArchiveName & Anno & StringTable.GetString2(90252)
                    File.Copy(vDirectory, vDirectoryDest, True)
                End If
            End If

Primanota4:
            ' Regimes 6 and 7 follow the same pattern, but test with Dir, which returns an empty
            ' string when the folder is absent. vDirectory is not reassigned between some copies,
            ' so the ButtonSearchText file feeds four destination names and the ButtonAddText file
            ' feeds four more.
            If (Val(RegimeIVA) = 7 Or Val(RegimeIVA) = 6) And PianoContiUsato = StringTable.GetString2(16796) Then
                If Dir(AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(425030), FileAttribute.Directory) = "" Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(425162), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    GoTo Primanota6
                End If
                vDirectory = AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(254760) & AppState.ButtonYesText & StringTable.GetString2(90252)
                vDirectoryDest = c & StringTable.GetString2(37208) & AppState.HelpUrl & Anno & StringTable.GetString2(90252)
                File.Copy(vDirectory, vDirectoryDest, True)
                vDirectory = AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(254760) & AppState.ButtonNoText & StringTable.GetString2(90252)
                vDirectoryDest = c & StringTable.GetString2(37208) & AppState.SupportEmail & Anno & StringTable.GetString2(90252)
                File.Copy(vDirectory, vDirectoryDest, True)
                vDirectory = AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(254760) & AppState.ButtonApplyText & StringTable.GetString2(90252)
                vDirectoryDest = c & StringTable.GetString2(37208) & AppState.ReportTargetText & Anno & StringTable.GetString2(90252)
                File.Copy(vDirectory, vDirectoryDest, True)
                vDirectory = AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(254760) & AppState.ButtonResetText & StringTable.GetString2(90252)
                vDirectoryDest = c & StringTable.GetString2(37208) & AppState.WebsiteUrl & Anno & StringTable.GetString2(90252)
                File.Copy(vDirectory, vDirectoryDest, True)
                vDirectory = AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(254760) & AppState.ButtonRemoveText & StringTable.GetString2(90252)
                vDirectoryDest = c & StringTable.GetString2(37208) & AppState.ReportBodyText & Anno & StringTable.GetString2(90252)
                File.Copy(vDirectory, vDirectoryDest, True)
                vDirectory = AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(254760) & AppState.ButtonSearchText & StringTable.GetString2(90252)
                vDirectoryDest = c & StringTable.GetString2(37208) & AppState.FormFooterText & Anno & StringTable.GetString2(90252)
                File.Copy(vDirectory, vDirectoryDest, True)
                vDirectoryDest = c & StringTable.GetString2(37208) & AppState.MenuExportText & Anno & StringTable.GetString2(90252)
                File.Copy(vDirectory, vDirectoryDest, True)
                vDirectoryDest = c & StringTable.GetString2(37208) & AppState.MenuHelpText & Anno & StringTable.GetString2(90252)
                File.Copy(vDirectory, vDirectoryDest, True)
                vDirectoryDest = c & StringTable.GetString2(37208) & AppState.MenuWindowText & Anno & StringTable.GetString2(90252)
                File.Copy(vDirectory, vDirectoryDest, True)
                vDirectory = AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(254760) & AppState.ButtonAddText & StringTable.GetString2(90252)
                vDirectoryDest = c & StringTable.GetString2(37208) & AppState.ReportTagText & Anno & StringTable.GetString2(90252)
                File.Copy(vDirectory, vDirectoryDest, True)
                vDirectoryDest = c & StringTable.GetString2(37208) & AppState.MenuImportText & Anno & StringTable.GetString2(90252)
                File.Copy(vDirectory, vDirectoryDest, True)
                vDirectoryDest = c & StringTable.GetString2(37208) & AppState.MenuFileText & Anno & StringTable.GetString2(90252)
                File.Copy(vDirectory, vDirectoryDest, True)
                vDirectoryDest = c & StringTable.GetString2(37208) & AppState.ButtonOkText & Anno & StringTable.GetString2(90252)
                File.Copy(vDirectory, vDirectoryDest, True)
            End If

Primanota6:
            ' Regime 9 forces the travel-agency box on, so the later flag writes and the
            ' document-type choice that test chkRegAgenzieViaggio treat regime 9 like a checked
            ' box. The one copy targets the ReportTargetText name that the regime blocks above
            ' also write, and overwrites it.
            If Val(RegimeIVA) = 9 Or chkRegAgenzieViaggio.Checked Then
                chkRegAgenzieViaggio.CheckState = CheckState.Checked
                vDirectory = AppState.ClientCode & AppState.ClientRegion & AppState.TravelArchiveName & StringTable.GetString2(90252)
                vDirectoryDest = c & StringTable.GetString2(37208) & AppState.ReportTargetText & Anno & StringTable.GetString2(90252)
                File.Copy(vDirectory, vDirectoryDest, True)
            End If
            ' The three AppState values changed below are saved here and restored near the end, so
            ' they keep their old values after the call. In between, ClientNote and ArchiveKey
            ' hold Anno, and SpacerTwenty holds the abbreviation plus a suffix.
            vTipoDoc = AppState.SpacerTwenty
            vTipoNum = AppState.ClientNote
            vProgNum = AppState.CurrentFile
            AppState.ClientNote = Anno
            AppState.ArchiveKey = AppState.ClientNote
            AppState.SpacerTwenty = Trim(vSiglaAzd) & StringTable.GetString2(425228)
            ' rll_setfile runs after the three values change, so it reads the new ones.
            FileServices.FileSetup.rll_setfile()
            ' The sx_Replace calls that follow write to the table this batch call leaves current.
            ' sx_Close ends that session before the path and maintenance steps run.
            Data.BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True)
            ApolloAPI.sx_Replace(StringTable.GetString2(251364), 1024, ByteConverter.ToDefaultBytes(RegimeIVA))
            ' The same field gets the same choice again on record 1 after the table is reopened
            ' below.
            If chkAnnoSolare.Checked Then
                ApolloAPI.sx_Replace(StringTable.GetString2(425242), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
            Else
                ApolloAPI.sx_Replace(StringTable.GetString2(425242), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
            End If
            ApolloAPI.sx_Close()
            ' These steps run with the table closed and the new AppState values in place.
            ' RunMaintenance runs only for the other chart-of-accounts code.
            App.Launcher.Bootstrapper.InitializePaths()
            AppState.StatusCode = StringTable.GetString2(1580)
            Connections.LicenseVerifier.RunProcess("", False, False, False)
            DatabaseRepair.DatabaseMaintenance.CheckRequiredFiles()
            If PianoContiUsato = StringTable.GetString2(16802) Then
                Maintenance.DatabaseMaintenance.RunMaintenance()
            End If
            AccountBalancing.BalanceProcessor.RebalanceAccounts()
            ' The same table is reopened, now after maintenance and rebalancing, for the
            ' record-by-record writes.
            Data.BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True)

            ' Records 1 to 5 each have the same six fields cleared before single records are set.
            ' sx_Go positions by record number.
            For r As Integer = 1 To 5
                ApolloAPI.sx_Go(r)
                ApolloAPI.sx_Replace(StringTable.GetString2(9270), 1024, ByteConverter.ToDefaultBytes(""))
                ApolloAPI.sx_Replace(StringTable.GetString2(9280), 1024, ByteConverter.ToDefaultBytes(""))
                ApolloAPI.sx_Replace(StringTable.GetString2(93864), 1024, ByteConverter.ToDefaultBytes(""))
                ApolloAPI.sx_Replace(StringTable.GetString2(9258), 1024, ByteConverter.ToDefaultBytes(""))
                ApolloAPI.sx_Replace(StringTable.GetString2(93878), 1024, ByteConverter.ToDefaultBytes(""))
                ApolloAPI.sx_Replace(StringTable.GetString2(85588), 1024, ByteConverter.ToDefaultBytes(""))
            Next

            ' Records 2 and 5 get different values in the same field when their box is checked. An
            ' unchecked box leaves the value the record already had.
            ApolloAPI.sx_Go(2)
            If Me.chkLargeNumber.Checked Then
                ApolloAPI.sx_Replace(StringTable.GetString2(425266), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(425290)))
            End If
            ApolloAPI.sx_Go(5)
            If Me.chkLargeProgNum.Checked Then
                ApolloAPI.sx_Replace(StringTable.GetString2(425266), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(425304)))
            End If
            ' Record 1 carries the company-wide settings: the abbreviation and description
            ' upper-cased, two numeric fields zeroed, the current date-time text, the regime and
            ' period codes, and the year dates.
            ApolloAPI.sx_Go(1)
            ApolloAPI.sx_Replace(StringTable.GetString2(79034), 1024, ByteConverter.ToDefaultBytes(UCase(vSiglaAzd)))
            ApolloAPI.sx_Replace(StringTable.GetString2(79050), 1024, ByteConverter.ToDefaultBytes(UCase(vDescriAzd)))
            ApolloAPI.sx_Replace(StringTable.GetString2(104080), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(104088), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(174250), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(425320), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
            ApolloAPI.sx_Replace(StringTable.GetString2(425342), 1024, ByteConverter.ToDefaultBytes(Me.txtProrata.Text.Trim()))
            ApolloAPI.sx_Replace(StringTable.GetString2(314570), 1024, ByteConverter.ToDefaultBytes(PeriodoIVA))
            ApolloAPI.sx_PutDouble(StringTable.GetString2(134990), 0)
            ApolloAPI.sx_PutDouble(StringTable.GetString2(425352), 0)
            ApolloAPI.sx_Replace(StringTable.GetString2(135000), 1024, ByteConverter.ToDefaultBytes(AppState.CurrentDateTimeText))
            ApolloAPI.sx_Replace(StringTable.GetString2(251364), 1024, ByteConverter.ToDefaultBytes(RegimeIVA))
            ApolloAPI.sx_Replace(StringTable.GetString2(425362), 1024, ByteConverter.ToDefaultBytes(Me.txtInizioAnno.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(425384), 1024, ByteConverter.ToDefaultBytes(Me.txtFineAnno.Text))
            vAnnoIntero = ApolloAPI.sx_GetString(StringTable.GetString2(425242)).Trim()
            If Me.chkAnnoSolare.Checked Then
                ApolloAPI.sx_Replace(StringTable.GetString2(425242), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
            Else
                ApolloAPI.sx_Replace(StringTable.GetString2(425242), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
            End If
            ApolloAPI.sx_Replace(StringTable.GetString2(425406), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
            ' The start date, the end date and the numeric regime are also kept in AppState.
            ' CacheMinutes holds Val(RegimeIVA), so a regime text of "4" gives 4, and the tests
            ' further down compare this value.
            AppState.CurrencyCode = Me.txtInizioAnno.Text
            AppState.CurrencySymbol = Me.txtFineAnno.Text
            AppState.CacheMinutes = CInt(Val(RegimeIVA))
            ApolloAPI.sx_Replace(StringTable.GetString2(425424), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(425448)))
            ApolloAPI.sx_Replace(StringTable.GetString2(425462), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(425484)))

            ' Regime 4 sets this flag one way and any other regime the other way. A checked
            ' chkRegForfetarioAge then forces both this flag and the one written before the date
            ' fields to the second value, so these writes must keep their order.
            If AppState.CacheMinutes = 4 Then
                ApolloAPI.sx_Replace(StringTable.GetString2(425502), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
            Else
                ApolloAPI.sx_Replace(StringTable.GetString2(425502), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
            End If
            If Me.chkRegForfetarioAge.Checked Then
                ApolloAPI.sx_Replace(StringTable.GetString2(425502), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
                ApolloAPI.sx_Replace(StringTable.GetString2(425406), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
            End If
            ' From here each box writes its choice into a record field and also mirrors it in an
            ' AppState Boolean.
            If Me.CheckAnagraficaComune.Checked Then
                ApolloAPI.sx_Replace(StringTable.GetString2(425522), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
                AppState.IsReportPrinted = True
            Else
                ApolloAPI.sx_Replace(StringTable.GetString2(425522), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
                AppState.IsReportPrinted = False
            End If
            If chkSemplificata.Checked Then
                ApolloAPI.sx_Replace(StringTable.GetString2(425544), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(16796)))
            Else
                ApolloAPI.sx_Replace(StringTable.GetString2(425544), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
            End If
            If chkVentilazione.Checked Then
                ApolloAPI.sx_Replace(StringTable.GetString2(425566), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(16796)))
                AppState.IsAutoSave = True
            Else
                ApolloAPI.sx_Replace(StringTable.GetString2(425566), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
                AppState.IsAutoSave = False
            End If
            If chkRegAgricoltori_1.Checked Then
                ApolloAPI.sx_Replace(StringTable.GetString2(425590), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(16796)))
                AppState.IsMultiSelect = True
            Else
                ApolloAPI.sx_Replace(StringTable.GetString2(425590), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
                AppState.IsMultiSelect = False
            End If
            If chkRegAgenzieViaggio.Checked Then
                ApolloAPI.sx_Replace(StringTable.GetString2(425612), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(16796)))
                AppState.IsSecureMode = True
            Else
                ApolloAPI.sx_Replace(StringTable.GetString2(425612), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
                AppState.IsSecureMode = False
            End If
            ' txtAliqRegViaggi goes into record 1 here, while record 2 gets a fixed code in the
            ' same field further down.
            ApolloAPI.sx_Replace(StringTable.GetString2(425636), 1024, ByteConverter.ToDefaultBytes(Me.txtAliqRegViaggi.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(425660), 1024, ByteConverter.ToDefaultBytes(Me.txtFineAnno.Text))
            If chkIVAEsigDiff.Checked Then
                ApolloAPI.sx_Replace(StringTable.GetString2(425684), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
                ApolloAPI.sx_Replace(StringTable.GetString2(425704), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
            Else
                ApolloAPI.sx_Replace(StringTable.GetString2(425684), 1024, ByteConverter.ToDefaultBytes(""))
                ApolloAPI.sx_Replace(StringTable.GetString2(425704), 1024, ByteConverter.ToDefaultBytes(""))
            End If
            ' This field gets a default, and each test that matches then overwrites it, so the
            ' last match wins. chkRegForfetarioAge beats the margin boxes, the margin boxes beat
            ' chkRegAgenzieViaggio, and that beats chkRegAgricoltori_1. With chkRegAgricoltori_1
            ' and a margin box both checked, the margin value is stored.
            ApolloAPI.sx_Replace(StringTable.GetString2(251492), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(425728)))
            If chkRegAgricoltori_1.Checked = True Then
                ApolloAPI.sx_Replace(StringTable.GetString2(251492), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(425740)))
            End If
            If chkRegAgenzieViaggio.Checked = True Then
                ApolloAPI.sx_Replace(StringTable.GetString2(251492), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(425752)))
            End If
            If chkRegMargGlob.Checked = True Or chkRegMargAnalit.Checked = True Or chkRegMargForf.Checked = True Then
                ApolloAPI.sx_Replace(StringTable.GetString2(251492), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(425764)))
            End If
            If Me.chkRegForfetarioAge.Checked Then
                ApolloAPI.sx_Replace(StringTable.GetString2(251492), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(425776)))
            End If

            ' The plafond follows the same last-wins pattern: default, then fixed, then mobile, so
            ' with both boxes checked the mobile value is kept.
            vPlafond = StringTable.GetString2(480)
            If Me.chkPlafondFisso.Checked Then
                vPlafond = StringTable.GetString2(330)
            End If
            If Me.chkPlafondMobile.Checked Then
                vPlafond = StringTable.GetString2(88)
            End If
            'Plafond
            AppState.ReportFormatText = vPlafond
            ApolloAPI.sx_Replace(StringTable.GetString2(385382), 1024, ByteConverter.ToDefaultBytes(vPlafond))

            If Me.chkRegMargForf.Checked Then
                ApolloAPI.sx_Replace(StringTable.GetString2(425788), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(16796)))
            Else
                ApolloAPI.sx_Replace(StringTable.GetString2(425788), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
            End If
            If Me.chkRegMargGlob.Checked Then
                ApolloAPI.sx_Replace(StringTable.GetString2(425808), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(16796)))
            Else
                ApolloAPI.sx_Replace(StringTable.GetString2(425808), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
            End If
            If Me.chkRegMargAnalit.Checked Then
                ApolloAPI.sx_Replace(StringTable.GetString2(425828), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(16796)))
            Else
                ApolloAPI.sx_Replace(StringTable.GetString2(425828), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
            End If
            ' This commit covers the record 1 writes so far. The later writes to record 1 and
            ' record 2 are followed by a second sx_Commit before the table closes.
            ApolloAPI.sx_Commit()
            ApolloAPI.sx_Replace(StringTable.GetString2(425848), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
            ApolloAPI.sx_Replace(StringTable.GetString2(425872), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
            ApolloAPI.sx_Replace(StringTable.GetString2(425894), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(425916), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(425938), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
            ApolloAPI.sx_Replace(StringTable.GetString2(425958), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
            ApolloAPI.sx_Replace(StringTable.GetString2(104096), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(104104), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(104112), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(314540), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(251538), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(425978), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(174268), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(425988), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(426006), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(426026), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(154096), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(426042), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(127638), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(426052), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(426070), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(251374), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(251402), 1024, ByteConverter.ToDefaultBytes(""))

            ' From here the writes go to record 2. Some fields share names with record 1 fields
            ' but get different values, such as the regime field, which holds a flag here instead
            ' of the regime code.
            ApolloAPI.sx_Go(2)
            ApolloAPI.sx_Replace(StringTable.GetString2(104096), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(251538), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(426052), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(426070), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(426090), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(426110), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(402540), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(426134), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString2(425636), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
            ApolloAPI.sx_Replace(StringTable.GetString2(79050), 1024, ByteConverter.ToDefaultBytes(""))

            ' On record 2 this field depends on both regime 4 and chkSemplificata, while the
            ' record 1 value follows the box alone.
            If AppState.CacheMinutes = 4 And Me.chkSemplificata.Checked Then
                ApolloAPI.sx_Replace(StringTable.GetString2(425544), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
            Else
                ApolloAPI.sx_Replace(StringTable.GetString2(425544), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
            End If

            ' vRegForfetario is reused for two separate fields: first empty or a fixed code for
            ' chkIVAFORFETTARIA, then one of two codes for chkRegForfetarioAge.
            vRegForfetario = ""
            If chkIVAFORFETTARIA.CheckState = CheckState.Checked Then
                vRegForfetario = StringTable.GetString2(30576)
            End If
            ApolloAPI.sx_Replace(StringTable.GetString2(426156), 1024, ByteConverter.ToDefaultBytes(vRegForfetario))

            If Me.chkRegForfetarioAge.CheckState = CheckState.Checked Then
                vRegForfetario = StringTable.GetString2(16796)
            Else
                vRegForfetario = StringTable.GetString2(1580)
            End If
            ApolloAPI.sx_Replace(StringTable.GetString2(425828), 1024, ByteConverter.ToDefaultBytes(vRegForfetario))

            ' Regimes 1, 3 and 6 give the first value and any other regime gives the second;
            ' regime 7, for example, gets the second.
            vRegimeFlag = StringTable.GetString2(360)
            If Val(RegimeIVA) = 1 Or Val(RegimeIVA) = 3 Or Val(RegimeIVA) = 6 Then
                vRegimeFlag = StringTable.GetString2(106)
            End If
            ApolloAPI.sx_Replace(StringTable.GetString2(251364), 1024, ByteConverter.ToDefaultBytes(vRegimeFlag))
            ApolloAPI.sx_Commit()
            ApolloAPI.sx_Close()

            ' Only period code 3 opens another table and sets one field on its first record.
            If Val(PeriodoIVA) = 3 Then
                Data.BatchRunner.ProcessFifthQueue(StringTable.GetString2(70), True)
                ApolloAPI.sx_GoTop()
                ApolloAPI.sx_Replace(StringTable.GetString2(389292), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
                ApolloAPI.sx_Close()
            End If

            ' This record gets 40 spaces and an empty field during setup. Near the end the same
            ' two fields are written again from the restored AppState values.
            Data.BatchRunner.OpenReportAmountColumnTable(StringTable.GetString2(70), True)
            ApolloAPI.sx_Go(1)
            ApolloAPI.sx_Replace(StringTable.GetString2(264736), 1024, ByteConverter.ToDefaultBytes(Space(40)))
            ApolloAPI.sx_Replace(StringTable.GetString2(264750), 1024, ByteConverter.ToDefaultBytes(""))
            If Activation.LicenseChecks.DocumentType = StringTable.GetString2(690) Then
                ApolloAPI.sx_Replace(StringTable.GetString2(426180), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(396)))
            Else
                ApolloAPI.sx_Replace(StringTable.GetString2(426180), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
            End If
            ' Records 1, 3 and 4 get one value in this field and record 2 gets another.
            ApolloAPI.sx_Go(1)
            ApolloAPI.sx_Replace(StringTable.GetString2(426198), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(44570)))
            ApolloAPI.sx_Go(2)
            ApolloAPI.sx_Replace(StringTable.GetString2(426198), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(426220)))
            ApolloAPI.sx_Go(3)
            ApolloAPI.sx_Replace(StringTable.GetString2(426198), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(44570)))
            ApolloAPI.sx_Go(4)
            ApolloAPI.sx_Replace(StringTable.GetString2(426198), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(44570)))
            ApolloAPI.sx_Close()

            ' vPeriodo repeats the PeriodoIVA rule. A first character equal to the fixed code
            ' selects record 1 for the opening credit amounts; anything else selects record 3.
            vPeriodo = Mid(comboPeriodoIVA.Text, 1, 1)
            Data.BatchRunner.OpenReportCodeColumnTable(StringTable.GetString2(70), True)
            If vPeriodo = StringTable.GetString2(16796) Then
                ApolloAPI.sx_Go(1)
            Else
                ApolloAPI.sx_Go(3)
            End If
            ' Amounts are decoded from their display text, read with Val and rounded to two
            ' decimals. Math.Round sends a midpoint to the even digit, so 0.125 becomes 0.12; text
            ' Val cannot read gives 0.
            ApolloAPI.sx_PutDouble(StringTable.GetString2(270480), Math.Round(Val(Formatting.AmountFormatter.DecodeAmountText(Me.txtCreditoIVAPrec.Text)), 2))
            ApolloAPI.sx_PutDouble(StringTable.GetString2(270498), Math.Round(Val(Formatting.AmountFormatter.DecodeAmountText(Me.txtCreditoDiCosto.Text)), 2))
            ApolloAPI.sx_Commit()
            ApolloAPI.sx_Close()

            ' Records are visited from 1 until sx_Eof reports nonzero after sx_Go. Each gets the
            ' year key in two fields, a fixed code and the chkIVAEsigDiff choice, and if the first
            ' sx_Go already reports end of file nothing is written.
            Data.BatchRunner.OpenReportExtraColumnAGTable(StringTable.GetString2(70), True)
            vRiga = 0
            Do
                vRiga += 1
                ApolloAPI.sx_Go(vRiga)
                If ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If
                ApolloAPI.sx_Replace(StringTable.GetString2(77974), 1024, ByteConverter.ToDefaultBytes(AppState.ArchiveKey))
                ApolloAPI.sx_Replace(StringTable.GetString2(77052), 1024, ByteConverter.ToDefaultBytes(AppState.ArchiveKey))
                ApolloAPI.sx_Replace(StringTable.GetString2(77202), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(417656)))
                If chkIVAEsigDiff.CheckState = CheckState.Checked Then
                    ApolloAPI.sx_Replace(StringTable.GetString2(77356), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(16796)))
                Else
                    ApolloAPI.sx_Replace(StringTable.GetString2(77356), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
                End If
            Loop
            ApolloAPI.sx_Close()

            ' The layout folder has a default and three overrides checked in order, and the last
            ' match wins. A path ending in VersionLabel, with or without a trailing separator, and
            ' a path containing a fixed text both select the same alternative. The directory path
            ' is upper-cased before each test.
            vLayoutPath = My.Application.Info.DirectoryPath & StringTable.GetString2(172470)
            If My.Application.Info.DirectoryPath.ToUpper().EndsWith(AppState.VersionLabel) Or My.Application.Info.DirectoryPath.ToUpper().EndsWith(AppState.VersionLabel & StringTable.GetString2(37208)) Then
                vLayoutPath = My.Application.Info.DirectoryPath & StringTable.GetString2(172532)
            End If
            If My.Application.Info.DirectoryPath.ToUpper().Contains(StringTable.GetString2(172498)) Then
                vLayoutPath = My.Application.Info.DirectoryPath & StringTable.GetString2(172532)
            End If
            If My.Application.Info.DirectoryPath.ToUpper().EndsWith(StringTable.GetString2(172570)) Then
                vLayoutPath = My.Application.Info.DirectoryPath & StringTable.GetString2(172580)
            End If
            ' The regime chooses the layout files and index: 4 or 8 give index 0 and their own
            ' document-type text, and 5, 6, 7 or 9 give index 1. Any other regime, such as 1,
            ' keeps index 2; the two sets do not overlap.
            vLayout = 2
            vFrom = vLayoutPath & StringTable.GetString2(176904)
            vTo = vLayoutPath & StringTable.GetString2(176948)
            strTipoDocumento = StringTable.GetString2(426238)
            If Val(RegimeIVA) = 4 Or Val(RegimeIVA) = 8 Then
                vFrom = vLayoutPath & StringTable.GetString2(175898)
                vTo = vLayoutPath & StringTable.GetString2(175948)
                strTipoDocumento = StringTable.GetString2(87790)
                vLayout = 0
            End If
            If Val(RegimeIVA) = 5 Or Val(RegimeIVA) = 6 Or Val(RegimeIVA) = 7 Or Val(RegimeIVA) = 9 Then
                vFrom = vLayoutPath & StringTable.GetString2(176642)
                vTo = vLayoutPath & StringTable.GetString2(176676)
                vLayout = 1
            End If
            System.Threading.Thread.Sleep(250)

            ' For each of the four steps, three layout forms are created, given the same layout
            ' index and the same vFrom and vTo files, and closed again within the same pass. The
            ' first two press their company-data button before the layout file is applied.
            For i = 1 To 4
                Dim NewDocumento As New DocumentLayout.PrintLayoutForm
                NewDocumento.SetStepNumber(i)
                NewDocumento.LoadDocument(i)
                NewDocumento.txtTipoDocumento.Text = StringTable.GetString2(106528)
                NewDocumento.LayoutIndex = vLayout
                NewDocumento.LoadLayoutList(i)
                NewDocumento.cmdDatiAzd.PerformClick()
                NewDocumento.cmbLayout.SelectedIndex = vLayout
                NewDocumento.ApplyLayoutFile(vFrom, vTo, False, i)

                ' The second form takes the regime-based document type chosen above, while the
                ' first and third use fixed texts.
                Dim NewDocumento_VE As New LayoutDesigner.PrintLayoutForm
                NewDocumento_VE.SetPendingLayoutIndex(i)
                NewDocumento_VE.txtTipoDocumento.Text = strTipoDocumento
                NewDocumento_VE.LayoutIndex = vLayout
                NewDocumento_VE.cmdDatiAzd.PerformClick()
                NewDocumento_VE.LoadLayoutFile(vFrom, vTo, False, i)

                Dim NewDocumento_AC As New LayoutEditor.DocumentTemplateForm
                NewDocumento_AC.SetPendingLayout(i)
                NewDocumento_AC.txtTipoDocumento.Text = StringTable.GetString2(216068)
                NewDocumento_AC.txtTipoDocPreventivi.Text = StringTable.GetString2(223468)
                NewDocumento_AC.SelectedLayoutIndex = vLayout
                NewDocumento_AC.LoadLayoutFile(vFrom, vTo, False, i)

                NewDocumento.Close()
                NewDocumento_AC.Close()
                NewDocumento_VE.Close()
            Next

            ' When any margin box is checked, frmCheckup is loaded and shown once all the layouts
            ' exist.
            If chkRegMargAnalit.CheckState = CheckState.Checked Or chkRegMargForf.CheckState = CheckState.Checked Or chkRegMargGlob.CheckState = CheckState.Checked Then
                My.Forms.frmCheckup.LoadAndShowData()
            End If

            ' Here the result of the open call is tested, and records 1 to 4 get two more fields
            ' only when it succeeds.
            If Data.BatchRunner.OpenReportExtraColumnAGTable(StringTable.GetString2(70), True) Then
                For j As Integer = 1 To 4
                    ApolloAPI.sx_Go(j)
                    ApolloAPI.sx_Replace(StringTable.GetString2(77266), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
                    ApolloAPI.sx_Replace(StringTable.GetString2(77244), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(16802)))
                Next
                ApolloAPI.sx_Close()
            End If

            ' Restoring in this order keeps ArchiveKey equal to the restored ClientNote, as it was
            ' during setup.
            AppState.SpacerTwenty = vTipoDoc
            AppState.ClientNote = vTipoNum
            AppState.ArchiveKey = AppState.ClientNote
            AppState.CurrentFile = vProgNum

            ' rll_setfile runs again only when CurrentFile is not eight spaces, so a blank
            ' previous selection is not reopened.
            If AppState.CurrentFile <> Space(8) Then
                FileServices.FileSetup.rll_setfile()
            End If

            ' Record 1 of the amount table gets the restored SpacerTwenty, plus a prefix and the
            ' year before ClientNote in a fixed format; ClientNote "24" gives 23 before
            ' formatting.
            Data.BatchRunner.OpenReportAmountColumnTable(StringTable.GetString2(70), True)
            ApolloAPI.sx_Go(1)
            ApolloAPI.sx_Replace(StringTable.GetString2(264736), 1024, ByteConverter.ToDefaultBytes(AppState.SpacerTwenty))
            ApolloAPI.sx_Replace(StringTable.GetString2(264750), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(59736) & (Val(AppState.ClientNote) - 1).ToString(StringTable.GetString2(498))))
            ApolloAPI.sx_Close()

            ' The result stays 0 unless ChkErr has set it to -1. One failing File.Copy, for
            ' instance, lets every later step run but still makes the call return -1.
            If RunVatExport <> -1 Then RunVatExport = 0
            Me.Show()
            Exit Function
ChkErr:
            ' The message carries the error description. The result becomes -1, and Resume Next
            ' continues after the failing statement; the success path keeps the -1.
            MsgBoxOverrides.MsgBox(StringTable.GetString2(426286) & Err.Description, MsgBoxStyle.OkOnly, StringTable.GetString2(2244))
            RunVatExport = -1
            Resume Next
        End Function
    End Class
End Namespace
