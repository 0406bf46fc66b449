' Builds the grid of fiscal-year and month archives that the user can pick from for the current
' company folder. It lists the year subfolders under DataRoot & CompanyFolder. For each folder it
' searches for a monthly journal table whose recorded start month matches the working month, or
' failing that the month before or after. It then keeps or drops the entry by the closed flag in
' the matching archive table, according to ModeSettings.Mode. The kept "folder + month" keys are
' sorted, paired again with their descriptions, classified from two archive fields and laid out in
' FlexGrid at 13 rows per column. When nothing qualifies, a menu dialog lets the user change the
' working date, open a section form or quit, and the scan restarts at newesercizio.
Imports AppGlobals.SessionState
Imports MjV7utKxW1skrZYivJA
Imports RalveTra.MsgBoxOverrides

Namespace Reports
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub LoadFiscalYearGrid()
        Dim j, exist As Integer
        Dim c, nomecartella As String
        Dim f, cella, DL As Integer
        Dim artdesc As String = ""
        Dim prodesc As String = ""
        ' Errors jump to fineriempimento, whose Resume Next continues at the statement after the
        ' failing one, so a failed step leaves its variables at their earlier values instead of
        ' ending the load.
        On Error GoTo fineriempimento
        Dim myf, cartellaesercizio As String
        Dim z As Integer
        Dim meseprec, flagchiuso As String
        Dim nread, externalexist As Integer
        Dim a, dataprimagiornopre As String
        Dim numfin As Integer
        Dim mese As String
        Dim add As Boolean
        Dim qn, percorso As String
        Dim descrizione As String
        ' Row n of matrice describes the nth sorted entry: column 0 is the folder-plus-month key,
        ' column 1 is the classification set at 302-306, and column 2 is the description; index 0
        ' of all these arrays is left unused.
        Dim matrice(1000, 2) As String
        Dim letto, conta As Short
        Dim contr As Integer
        ' cartelle and criteri are parallel and indexed from 1 by conta, one slot per accepted
        ' entry; esercizi is indexed from 1 by numit, one slot per accepted year directory.
        Dim cartelle(1000) As String
        Dim criteri(1000) As String
        Dim esercizi(1000) As String
        AnnualView = 0
        Dim numit As Integer
        ' The method reads characters 7-10 of WorkDate as the year part and characters 9-10 as the
        ' month part for every path, label and comparison.
        Dim logoutente As String = DataRoot & CompanyFolder & Mid$(WorkDate, 7, 4) & StringTable.GetString(468708)
        Dim conavanti As Integer, esercizioiniziale As Integer, esercizioattuale As Integer
        If System.IO.File.Exists(logoutente) Then
            Dim FS As New System.IO.FileStream(logoutente, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            LogoImage = Image.FromStream(FS)
        End If
        ' The checkbox is shown only when the year part is from 2009 to 2016 inclusive, because
        ' both bounds are strict.
        If Val(Mid$(WorkDate, 7, 4)) > 2008 And Val(Mid$(WorkDate, 7, 4)) < 2017 Then chkXBRL.Visible = True Else chkXBRL.Visible = False
' Restart point after the user changes the date or closes a section form; GridReady stays 0 until
' the grid is completely filled again at 346.
newesercizio:
        GridReady = 0
        Frame1.Text = StringTable.GetString(541608) & Mid$(WorkDate, 7, 4)
        conavanti = 0
        esercizioiniziale = 0
        esercizioattuale = 0
newcombomesi:
        FlexGrid.Clear()
        percorso = DataRoot & CompanyFolder & StringTable.GetString(308214)
        ' Dir with the directory attribute starts the listing, each argument-less Dir() at 81
        ' returns the next name, and an empty string ends the loop; GetAttr is needed because Dir
        ' with that attribute returns plain files too.
        qn = Dir(percorso, FileAttribute.Directory)
        numit = 0
        Do While qn <> ""
            qn = qn.Trim()
            If qn <> StringTable.GetString(584) And qn <> StringTable.GetString(223750) Then
                Dim attributo As Integer = GetAttr(DataRoot & CompanyFolder & qn & StringTable.GetString(39000))
                If (attributo And vbDirectory) = vbDirectory Then
                    add = True
                    ' esercizioiniziale counts every directory, including those rejected for
                    ' length; at 219 and 264 it is compared with conavanti to decide which
                    ' messages to show.
                    esercizioiniziale = esercizioiniziale + 1
                    ' The same 12-character limit is checked again when the grid is filled (326),
                    ' where a longer name closes the application.
                    If qn.Length > 12 Then
                        add = False  'scarto tutte le directory annuali col secondo nome della cartella esercizio es: 2009-2010
                    End If
                    If add = True Then
                        numit = numit + 1
                        esercizi(numit) = qn
                        ' When the name ends with the separator string, the last two characters
                        ' are dropped before the name is stored.
                        If qn.EndsWith(StringTable.GetString(39000)) Then esercizi(numit) = qn.Substring(0, qn.Length - 2)
                        ' The current-year folder is recognised by one of two fixed names,
                        ' depending on the mode; esercizioattuale records its index and conavanti
                        ' = 1 later lets one entry beyond MaxFiscalYears through.
                        If zujDB0XW5PtiHwgWrFY.ModeSettings.Mode = StringTable.GetString(613534) Then
                            If Trim(UCase(qn)) = Trim(UCase(StringTable.GetString(680778))) Then
                                esercizioattuale = numit
                                conavanti = 1
                            End If
                        Else
                            If Trim(UCase(qn)) = Trim(UCase(StringTable.GetString(679372))) Then
                                esercizioattuale = numit
                                conavanti = 1
                            End If
                        End If
                    End If
                End If
            End If
            qn = Dir()
        Loop
        ' The current-year folder counts only if its journal for the working month exists;
        ' otherwise conavanti returns to 0.
        If conavanti = 1 Then
            mese = Mid$(WorkDate, 9, 2)
            'Controllo anche che l'esercizio in carica esista effettivamente
            a = DataRoot & CompanyFolder & Trim(esercizi(esercizioattuale)) & StringTable.GetString(39000) & JournalPrefix & mese & StringTable.GetString(90952)
            If Not System.IO.File.Exists(a) Then conavanti = 0
        End If
        ' Example: MaxFiscalYears = 3 with five other folders and the current one found at slot 5;
        ' it is copied to slot 4, overwriting that folder, so after slots 1-3 qualify (conta = 4)
        ' the loop still reaches slot 4 before conta passes 3 + 1.
        If numit - conavanti > MaxFiscalYears Then
            MsgBox(StringTable.GetString(680806) & Str(MaxFiscalYears) & StringTable.GetString(681084) & Str(MaxFiscalYears) & StringTable.GetString(681184), vbInformation, StringTable.GetString(1708))
            If conavanti = 1 Then esercizi(MaxFiscalYears + 1) = esercizi(esercizioattuale)
        End If
        numfin = 1
        conta = 1
        dataprimagiornopre = WorkDate
        ' Visits the year folders in directory order and exits once every folder is visited or
        ' conta exceeds MaxFiscalYears + conavanti.
        Do While 1 = 1
            If Not Trim(esercizi(numfin)) = "" Then
                descrizione = StringTable.GetString(16784)
                mese = Mid$(WorkDate, 9, 2)
                a = DataRoot & CompanyFolder & Trim(esercizi(numfin)) & StringTable.GetString(39000) & JournalPrefix & mese & StringTable.GetString(90952)
                externalexist = 0

                ' Starting from the marker value means a folder without a journal for the working
                ' month goes on to the month-before/after search at 128.
                YearClosedFlag = StringTable.GetString(360)
                If System.IO.File.Exists(a) Then   'Prendo data partenza dell'anno nuovo
                    ' OpenTable returning 0 counts as failure and ends the program; otherwise the
                    ' sx_ calls act on the table just opened: go to record 1, read four fields,
                    ' close.
                    nread = DaGepvTXFDXt2LDGjsh.FileCheck.OpenTable(a, "", StringTable.GetString(396))
                    If nread = 0 Then
                        MsgBox(StringTable.GetString(261924) & a, 48, "")
                        Apollo.ApolloAPI.sx_CloseAll()
                        Ht8wyNXVdXhGjeZgmp4.ApplicationController.CloseApplication(False, StringTable.GetString(541644))
                        End
                    End If
                    Apollo.ApolloAPI.sx_Go(1)
                    YearStartDate = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(418414)).Trim  'data inizio
                    YearEndDate = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(418436)).Trim  'data fine
                    YearClosedFlag = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(418348)).Trim  'flag anno chiuso
                    descrizione = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(248404))  'DESCRIZIONEESERCIZIO
                    Apollo.ApolloAPI.sx_Close()
                    ' When the flag equals the marker and both dates parse, the year is accepted
                    ' only if the start-date month (characters 9-10) equals the working month; any
                    ' other flag, or a date that does not parse, accepts the year directly.
                    If YearClosedFlag = StringTable.GetString(360) And IsDate(YearStartDate) And IsDate(YearEndDate) Then
                        If IsDate(YearStartDate) And Ht8wyNXVdXhGjeZgmp4.ApplicationController.CheckDate(dataprimagiornopre) Then
                            If Val(Mid$(YearStartDate, 9, 2)) = Val(mese) Then 'prendo come riferimento non il giorno ma il mese
                                externalexist = 1
                            End If
                        End If
                    Else
                        externalexist = 1
                    End If
                End If
                ' mese keeps the last month tried, and that month is used for the archive table
                ' and the entry key. Example: working month 05 with no match → month 04 is tried;
                ' if its table is missing, 06 is tried, and a 06 table whose start month is 06
                ' gives externalexist = 1 with mese = "06".
                If externalexist = 0 And YearClosedFlag = StringTable.GetString(360) Then    'se la data 20110505 mese=5 mese diventa 04 e data diventa 20110404
                    mese = (Val(Mid$(WorkDate, 9, 2)) - 1).ToString(StringTable.GetString(498))
                    a = DataRoot & CompanyFolder & Trim(esercizi(numfin)) & StringTable.GetString(39000) & JournalPrefix & mese & StringTable.GetString(90952)
                    If Not esercizi(numfin) Is Nothing Then
                        If System.IO.File.Exists(a) Then
                            nread = DaGepvTXFDXt2LDGjsh.FileCheck.OpenTable(a, "", StringTable.GetString(396))
                            If nread > 0 Then
                                Apollo.ApolloAPI.sx_Go(1)
                                YearStartDate = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(418414)).Trim  'data inizio
                                YearEndDate = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(418436)).Trim  'data fine
                                YearClosedFlag = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(418348)).Trim  'flag anno chiuso
                                descrizione = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(248404))  'DESCRIZIONEESERCIZIO
                                Apollo.ApolloAPI.sx_Close()
                                If IsDate(YearStartDate) And Ht8wyNXVdXhGjeZgmp4.ApplicationController.CheckDate(dataprimagiornopre) Then
                                    If Not Val(Mid$(YearStartDate, 9, 2)) = Val(mese) Then
                                        ' A month-before table with a different start month is
                                        ' only reported; the search then goes on to the month
                                        ' after.
                                        MsgBox(StringTable.GetString(681432) & Trim(esercizi(numfin)) & StringTable.GetString(681504) & YearStartDate & StringTable.GetString(1246) & YearEndDate & StringTable.GetString(681692) & mese & StringTable.GetString(681780) & Mid$(YearStartDate, 7, 4), vbOKOnly, StringTable.GetString(1708))
                                    Else
                                        externalexist = 1
                                    End If
                                End If
                            End If
                        End If
                    End If
                    If externalexist = 0 Then
                        mese = (Val(Mid$(WorkDate, 9, 2)) + 1).ToString(StringTable.GetString(498))
                        a = DataRoot & CompanyFolder & Trim(esercizi(numfin)) & StringTable.GetString(39000) & JournalPrefix & mese & StringTable.GetString(90952)
                        If System.IO.File.Exists(a) Then
                            nread = DaGepvTXFDXt2LDGjsh.FileCheck.OpenTable(a, "", StringTable.GetString(396))
                            If nread <> 0 Then
                                Apollo.ApolloAPI.sx_Go(1)
                                YearStartDate = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(418414)).Trim  'data inizio
                                YearEndDate = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(418436)).Trim  'data fine
                                YearClosedFlag = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(418348)).Trim  'flag anno chiuso
                                descrizione = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(248404))  'DESCRIZIONEESERCIZIO
                                Apollo.ApolloAPI.sx_Close()
                                If IsDate(YearStartDate) And Ht8wyNXVdXhGjeZgmp4.ApplicationController.CheckDate(dataprimagiornopre) Then
                                    If Val(Mid$(YearStartDate, 9, 2)) = Val(mese) Then externalexist = 1
                                End If
                            End If
                        End If
                    End If
                End If
                ' exist is cleared for each folder, so after the loop it only tells whether the
                ' last folder visited was the current year.
                exist = 0
                If externalexist = 1 Then
                    ' The archive table for the chosen month decides final acceptance through its
                    ' closed flag.
                    a = DataRoot & CompanyFolder & Trim(esercizi(numfin)) & StringTable.GetString(39000) & ArchivePrefix & mese & StringTable.GetString(90952)
                    If System.IO.File.Exists(a) Then
                        nread = DaGepvTXFDXt2LDGjsh.FileCheck.OpenTable(a, "", StringTable.GetString(396))
                        If nread = 0 Then
                            MsgBox(StringTable.GetString(261924) & a, 48, "")
                            Apollo.ApolloAPI.sx_CloseAll()
                            Ht8wyNXVdXhGjeZgmp4.ApplicationController.CloseApplication(False, StringTable.GetString(541644))
                        End If
                        Apollo.ApolloAPI.sx_Go(1)
                        flagchiuso = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(541668)).Trim  'flag chiuso
                        If conavanti = 1 Then
                            If Trim(esercizi(esercizioattuale)) = Trim(esercizi(numfin)) And Trim(esercizi(esercizioattuale)) <> "" Then
                                exist = 1
                                ' In this mode the current year's archive flag is forced to the
                                ' marker value with sx_Replace and sx_Commit, so the check at 197
                                ' always keeps the current year.
                                If zujDB0XW5PtiHwgWrFY.ModeSettings.Mode = StringTable.GetString(672) Then
                                    If Not flagchiuso = StringTable.GetString(396) Then
                                        MsgBox(StringTable.GetString(681838), vbInformation, StringTable.GetString(1708))
                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString(541668), 1024, qF4Xh5fIa6pbrTw7lUS.ValueConverter.ToValue(StringTable.GetString(396)))
                                        Apollo.ApolloAPI.sx_Commit()
                                        flagchiuso = StringTable.GetString(396)
                                    End If
                                End If
                            End If
                        End If
                        Apollo.ApolloAPI.sx_Close()
                        ' The mode sets the direction of the test: in this mode only archives
                        ' flagged with the marker are kept, and in every other mode those are the
                        ' ones dropped.
                        If zujDB0XW5PtiHwgWrFY.ModeSettings.Mode = StringTable.GetString(672) Then
                            If Not flagchiuso = StringTable.GetString(396) Then externalexist = 0
                        Else
                            If flagchiuso = StringTable.GetString(396) Then externalexist = 0
                        End If
                    Else
                        externalexist = 0
                        MsgBox(StringTable.GetString(261924) & a, 48, "")
                    End If
                End If
                ' The key is folder & separator & month; later code takes its last two characters
                ' as the month and drops its last three to get the folder back.
                If externalexist = 1 Then
                    criteri(conta) = descrizione
                    cartelle(conta) = esercizi(numfin) & StringTable.GetString(584) & mese
                    conta = conta + 1
                End If
            End If
            numfin = numfin + 1
            If numfin > numit Or conta > MaxFiscalYears + conavanti Then Exit Do
        Loop
        mese = Mid$(WorkDate, 9, 2)
        ' meseprec only appears in the warning text at 220.
        meseprec = (Val(mese) - 1).ToString(StringTable.GetString(498))
        numit = conta - 1
        ' Any empty result loops back to newesercizio. The warning appears only when some
        ' directory other than the current year exists, and the menu below is shown in every case.
        If numit = 0 Then
            If esercizioiniziale - conavanti > 0 Then
                MsgBox(StringTable.GetString(541686) & UCase(DataRoot) & StringTable.GetString(682080) & mese & StringTable.GetString(682160) & meseprec & StringTable.GetString(682248) & meseprec & StringTable.GetString(682336) & mese & StringTable.GetString(682406), vbExclamation + vbOKOnly, StringTable.GetString(1708))
            End If
            Dim sd As New OZG8uK2Oshyxk8KtD9o.MenuDialog
            sd.ResetText()
            Dim psh As String = StringTable.GetString(682642)
            sd.Setup(psh, 780, 5, 128, 20, StringTable.GetString(32680), StringTable.GetString(682688), StringTable.GetString(528368), StringTable.GetString(682730), StringTable.GetString(682756))
            sd.ShowDialog(Me)
            contr = sd.Choice
            ' Choice 4 changes the working date and restarts from newesercizio. Choices 5 and 27
            ' exit. Choices 1 to 3 open a section and restart. Any other choice rescans from
            ' newesercizio as well, resetting the counters.
            If contr = 4 Then
                Dim eventin As New qYodNxfXoV6ov7pLYah.DataViewForm
                eventin.mskData.Text = WorkDate
                eventin.ShowDialog()
                eventin.Close()
                ' WorkDate is compared after the date dialog closes; when its month part differs
                ' from WorkMonth, both WorkMonth and SavedWorkMonth follow it before the settings
                ' refresh and the rescan.
                If Not Mid$(WorkDate, 9, 2) = WorkMonth Then
                    WorkMonth = Mid$(WorkDate, 9, 2)
                    SavedWorkMonth = WorkMonth
                End If
                erafIvfMqGRgJEYxCXy.SettingsRefresher.Refresh()
                GoTo newesercizio
            ElseIf contr = 5 Or contr = 27 Then
                Ht8wyNXVdXhGjeZgmp4.ApplicationController.CloseApplication(False, "")
                End
            ElseIf contr = 1 Then
                Me.Visible = False
                Dim sezione1 As New eOlNwKZGwyBcPynvY9o.SectionOneForm
                sezione1.ShowDialog()
                GoTo newesercizio
            ElseIf contr = 2 Then
                Me.Visible = False
                Dim sezione2 As New AmuMhpfBx27wOyL07Ri.SectionTwoForm
                sezione2.ShowDialog()
                GoTo newesercizio
            ElseIf contr = 3 Then
                Dim sezione3 As New X3ox0HZjuemDXHV3rsK.SectionThreeForm
                sezione3.ShowDialog()
                sezione3.Close()
                GoTo newesercizio
            End If
            GoTo newesercizio
        Else
            ' Shown when the last folder visited was the current year and it was the only
            ' directory found.
            If exist = 1 Then
                If esercizioiniziale = 1 Then
                    MsgBox(StringTable.GetString(682772) & Mid$(WorkDate, 7, 4) & StringTable.GetString(682808) & Trim(esercizi(esercizioattuale)) & StringTable.GetString(682900), vbInformation, StringTable.GetString(1708))
                End If
            End If
        End If

        ' The marquee progress form stays open while every archive table is opened below and is
        ' closed at 347 after the grid is filled.
        MyZIP = New UZXVfx268EYh6Tbag3i.ProgressForm
        MyZIP.labeltop.Text = StringTable.GetString(683048)
        MyZIP.Text = StringTable.GetString(683082)
        MyZIP.ProgressBar.Value = 1
        MyZIP.ProgressBar.Maximum = 20
        MyZIP.labelfondo.Text = ""
        MyZIP.ProgressBar.Style = ProgressBarStyle.Marquee
        MyZIP.Show()
        MyZIP.Refresh()
        ' Copies are taken before sorting so that each description can be matched to its key
        ' again: Array.IndexOf finds the key's old slot among 1..numit and takes the description
        ' from that slot; duplicate keys would all get the first match's description.
        Dim cartelleorig() As String = CType(cartelle.Clone(), String())
        Dim criteriorig() As String = CType(criteri.Clone(), String())
        qN0tPMX6LxsgSkmYYs2.ArrayUtils.SortArray(cartelle, 0, numit)
        For conta = 1 To numit
            criteri(conta) = criteriorig(Array.IndexOf(cartelleorig, cartelle(conta), 1, numit))
            cartelle(conta) = Trim(cartelle(conta))
            mese = RalveTra.myClassVB_6.Right(cartelle(conta), 2)
            matrice(conta, 0) = cartelle(conta)
            matrice(conta, 2) = criteri(conta)
            z = Len(cartelle(conta))
            ' Removing the last three characters of the key leaves the year folder, and its last
            ' two characters are the month.
            cartellaesercizio = Mid$(cartelle(conta), 1, z - 3)
            myf = DataRoot & CompanyFolder & cartellaesercizio & StringTable.GetString(39000) & ArchivePrefix & mese & StringTable.GetString(90952)
            ' When the archive cannot be opened, both fields get the baseline value, so the entry
            ' keeps the default classification.
            letto = DaGepvTXFDXt2LDGjsh.FileCheck.OpenTable(myf, "", StringTable.GetString(396))
            If letto = 0 Then
                MsgBox(StringTable.GetString(261924) & myf, vbInformation, StringTable.GetString(1708))
                prodesc = StringTable.GetString(480)
                artdesc = StringTable.GetString(480)
            Else
                Apollo.ApolloAPI.sx_Go(1)
                prodesc = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(261258))
                artdesc = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(261274))
            End If
            Apollo.ApolloAPI.sx_Close()
            ' Column 1 defaults to the baseline value; a differing first field wins over a
            ' differing second field. Only its first character is shown in the cell, and the first
            ' value also colours the background at 334.
            matrice(conta, 1) = StringTable.GetString(480)
            If prodesc <> StringTable.GetString(480) Then
                matrice(conta, 1) = StringTable.GetString(308478)
            ElseIf artdesc <> StringTable.GetString(480) Then
                matrice(conta, 1) = StringTable.GetString(450)
            End If
        Next

        ' Because numit is at least 1 here, the test at 311 always holds and j = numit \ 12 + 1.
        ' Example: numit = 14 gives j = 2 and three columns; entries 1-13 fill column 0 and entry
        ' 14 goes in row 0 of column 1.
        DL = Int(numit / 12)
        If numit / 13 <> 0 Then j = DL + 1
        FlexGrid.RowCount = 13
        FlexGrid.Cols = j + 1

        cella = 1
        For f = 0 To j
            FlexGrid.ColAlignment(f) = DataGridViewContentAlignment.MiddleLeft
            FlexGrid.ColWidth(f) = 160
            For conta = 0 To 12
                If cella <= numit Then
                    nomecartella = Trim(matrice(cella, 0))
                    z = Len(nomecartella)
                    c = RalveTra.myClassVB_6.Right(nomecartella, 2)
                    nomecartella = Mid$(nomecartella & Space(3), 1, z - 3)
                    If nomecartella <> "" Then
                        ' A folder name longer than 12 characters closes the application instead
                        ' of being shown.
                        If Len(nomecartella) > 12 Then
                            MsgBox(StringTable.GetString(308484) & nomecartella, vbExclamation, StringTable.GetString(1708))
                            Ht8wyNXVdXhGjeZgmp4.ApplicationController.CloseApplication(False, StringTable.GetString(541644))
                        Else
                            ' The cell text is the folder name minus its last four characters,
                            ' padded to 11, then the classification letter, the baseline string
                            ' and the month. Example: a 9-character name gives 5 characters plus 6
                            ' spaces.
                            z = Len(nomecartella) - 4
                            With FlexGrid
                                .TextMatrix(conta, f) = UCase(Mid$(nomecartella, 1, z) & Space(11 - z)) & Mid$(matrice(cella, 1), 1, 1) & StringTable.GetString(480) & c
                            End With
                            If matrice(cella, 1) = StringTable.GetString(308478) Then FlexGrid.CellBack(conta, f, conta, f) = ColorTranslator.FromOle(RGB(243, 200, 200))
                            ' The foreground colour depends on which fixed description text the
                            ' entry carries; other descriptions keep the default colour.
                            If matrice(cella, 2) = StringTable.GetString(47874) Or matrice(cella, 2) = StringTable.GetString(47868) Then FlexGrid.CellFore(conta, f, conta, f) = Color.DarkRed
                            If matrice(cella, 2) = StringTable.GetString(46742) Then FlexGrid.CellFore(conta, f, conta, f) = Color.Fuchsia
                            If matrice(cella, 2) = StringTable.GetString(16784) Or matrice(cella, 2) = StringTable.GetString(16790) Then FlexGrid.CellFore(conta, f, conta, f) = Color.RoyalBlue
                            If matrice(cella, 2) = StringTable.GetString(47724) Then FlexGrid.CellFore(conta, f, conta, f) = Color.DarkGreen
                        End If
                        ' cella moves on only when an entry has been placed in a cell.
                        cella = cella + 1
                    End If
                End If
            Next conta
        Next f

        GridReady = 1
        MyZIP.Close()
        ' The selection handler is called directly once GridReady is 1, so it sees the finished
        ' grid; the selection is then put on the top-left cell.
        FlexGrid_RowColChange(FlexGrid, New System.EventArgs())
        FlexGrid.Row = 0
        FlexGrid.Col = 0
        StatusBarSelAzi.Items.Item(1).Text = StringTable.GetString(541750) & UCase(DataRoot)

        lblAssociazioni.ForeColor = Color.White
        lblDitta.ForeColor = Color.White
        lblProfessionisti.ForeColor = Color.White
        LabelUIDPATH.Text = StringTable.GetString(683122) & Ht8wyNXVdXhGjeZgmp4.ApplicationController.GetUidPath() & StringTable.GetString(480)
        ' Stops the normal path from running into the error label below.
        Exit Sub
fineriempimento:
        ' Continues with the statement after the one that raised the error, as set up at 16.
        Resume Next
    End Sub

End Class
End Namespace
