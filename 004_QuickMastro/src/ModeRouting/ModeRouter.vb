Imports Data
Imports SessionState
Imports Resources2
Imports QuickMastro

Namespace ModeRouting
Module ModeRouter


    ''' <summary>
    ''' Maps mode codes 16 to 24 to captions and runs that mode's extraction pass; c comes back 0 on
    ''' success and 3 for any other mode, after an error box.
    ''' </summary>
    Public Sub ApplyMode(ByRef a As Integer, ByRef c As Integer, Optional ByVal d As String = "")
        c = 0
        ' Both captions are cleared first, so an unknown mode leaves them empty rather than
        ' holding the previous mode's text.
        BatchRunner.StatusText = ""
        BatchRunner.ErrorText = ""

        If (a = 16) Then ' riassuntiva il rag. riassuntiva deve contenere le categorie

            BatchRunner.StatusText = AppState.ButtonBackText
            BatchRunner.ErrorText = AppState.ReportSequenceColumn
            BatchRunner.OpenReportSequenceColumnTable(d, True)
            ' Setting144 is read only after the pass has run, so it takes the cursor value that
            ' pass left; keep this order in every branch.
            BatchRunner.Setting144 = BatchRunner.ReportSequenceColumnArea

        ElseIf (a = 17) Then ' dettaglio x singolo object cod di collegamento object
            BatchRunner.StatusText = AppState.ButtonFinishText
            BatchRunner.ErrorText = AppState.ReportIdColumn
            BatchRunner.OpenReportIdColumnTable(d, True)
            BatchRunner.Setting144 = BatchRunner.ReportIdColumnArea

        ElseIf (a = 18) Then '****** dettaglio cod articolo riga x riga per movimenti ordine
            BatchRunner.StatusText = AppState.ButtonOpenText
            BatchRunner.ErrorText = AppState.ReportNoteColumn
            BatchRunner.OpenReportNoteColumnTable(d, True)
            BatchRunner.Setting144 = BatchRunner.ReportNoteColumnArea

        ElseIf (a = 19) Then '*** dettaglio x categoria riga x riga per movimenti ordine
            BatchRunner.StatusText = AppState.ButtonCloseText
            BatchRunner.ErrorText = AppState.ReportTypeColumn
            BatchRunner.OpenReportTypeColumnTable(d, True)
            BatchRunner.Setting144 = BatchRunner.ReportTypeColumnArea

        ElseIf (a = 20) Then '*** dettaglio x sottocategoria o calssificazione riga x riga x movimenti ordine
            BatchRunner.StatusText = AppState.ButtonPrintText
            BatchRunner.ErrorText = AppState.ReportCategoryColumn
            BatchRunner.OpenReportCategoryColumnTable(d, True)
            BatchRunner.Setting144 = BatchRunner.ReportCategoryColumnArea
        ElseIf (a = 21) Then 'riassuntiva il rag. riassuntiva deve contenere le categorie
            BatchRunner.StatusText = AppState.ButtonBrowseText
            BatchRunner.ErrorText = AppState.ReportBranchColumn
            BatchRunner.OpenReportBranchColumnTable(d, True)
            BatchRunner.Setting144 = BatchRunner.ReportBranchColumnArea

        ElseIf (a = 22) Then 'dettaglio x singolo conto cod di collegamento object
            BatchRunner.StatusText = AppState.ButtonRefreshText
            BatchRunner.ErrorText = AppState.ReportAccountColumn
            BatchRunner.OpenReportSectionColumnTable(d, True)
            BatchRunner.Setting144 = BatchRunner.ReportSectionColumnArea

        ElseIf (a = 23) Then '****** dettaglio cod conto riga x riga per movimenti 
            BatchRunner.StatusText = AppState.ButtonExportText
            BatchRunner.ErrorText = AppState.ReportRegionColumn
            BatchRunner.OpenReportRegionColumnTable(d, True)
            BatchRunner.Setting144 = BatchRunner.ReportRegionColumnArea

        ElseIf (a = 24) Then '*** dettaglio x categoria conto riga x riga per movimenti 
            BatchRunner.StatusText = AppState.ButtonSaveText
            BatchRunner.ErrorText = AppState.ReportOwnerColumn
            BatchRunner.OpenReportOwnerColumnTable(d, True)
            BatchRunner.Setting144 = BatchRunner.ReportOwnerColumnArea

        Else
            ' The code 0 that ParseModeCode gives for an unrecognized command lands here.
            MsgBoxOverrides.MsgBox(StringTable.GetString2(1295416), vbCritical, StringTable.GetString2(1720))
            c = 3


        End If


    End Sub


    ''' <summary>
    ''' Opens the output file for modes 16 to 24, using the same captions as ApplyMode; c is 3 for
    ''' any other mode.
    ''' </summary>
    Public Sub ResolveRoute(ByRef a As Integer, ByRef c As Integer, Optional ByVal d As String = Nothing, Optional ByVal e As String = "")

        c = 0

        ' Only StatusText is reset here; ErrorText keeps whatever ApplyMode last set.
        BatchRunner.StatusText = ""

        If (a = 16) Then ' riassuntiva il rag. riassuntiva deve contenere le categorie
            BatchRunner.StatusText = AppState.ButtonBackText
        End If

        If (a = 17) Then ' dettaglio x cod oggetto di collegamento 
            BatchRunner.StatusText = AppState.ButtonFinishText
        End If

        If (a = 18) Then '****** dettaglio cod articolo riga x riga per movimenti 
            BatchRunner.StatusText = AppState.ButtonOpenText
        End If

        If (a = 19) Then '*** dettaglio x categoria articolo riga x riga per movimenti 
            BatchRunner.StatusText = AppState.ButtonCloseText
        End If

        If (a = 20) Then '*** dettaglio x sottocategoria o calssificazione riga x riga x movimenti 
            BatchRunner.StatusText = AppState.ButtonPrintText
        End If

        If (a = 21) Then ' riassuntiva il rag. riassuntiva deve contenere le categorie
            BatchRunner.StatusText = AppState.ButtonBrowseText
        End If

        If (a = 22) Then ' dettaglio x cod coto di collegamento 
            BatchRunner.StatusText = AppState.ButtonRefreshText
        End If

        If (a = 23) Then '****** dettaglio cod conto riga x riga per movimenti 
            BatchRunner.StatusText = AppState.ButtonExportText
        End If

        If (a = 24) Then '*** dettaglio x categoria conto riga x riga per movimenti 
            BatchRunner.StatusText = AppState.ButtonSaveText
        End If

        ' Empty status text means no mode matched above, so it doubles as the unknown-mode test.
        If (Trim(BatchRunner.StatusText) <> "") Then

            Dim fldsDoc As String

            ' The Trim covers the spacer, caption and suffix e together, so spaces at either end
            ' of that joined part are dropped from the name.
            fldsDoc = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & BatchRunner.StatusText & e) & StringTable.GetString2(90252)

            ' Setting144 is overwritten with the result of the open, replacing any cursor value
            ' ApplyMode stored.
            BatchRunner.Setting144 = BatchRunner.TryOpenUniqueFile(fldsDoc, d, StringTable.GetString2(396))
        Else
            MsgBoxOverrides.MsgBox(StringTable.GetString2(1295416), vbCritical, StringTable.GetString2(1720))
            c = 3
        End If

    End Sub


    ''' <summary>
    ''' Returns 0 when nothing matches; if more than one test matches, the last one wins because
    ''' every If is checked.
    ''' </summary>
    Public Sub ParseModeCode(ByRef a As String, ByRef c As Integer)
        ' questa routine riceve la stringa del comando e ritorna la azione corrispondente
        c = 0

        ' The length test also requires the trimmed command to have exactly the stated length, 2
        ' or 3 characters.
        If (Trim(a) = StringTable.GetString2(233792) And Len(Trim(a)) = 2) Then
            c = 16 'riassuntiva il rag. riassuntiva deve contenere le categorie
        End If

        If (Trim(a) = StringTable.GetString2(59224) And Len(Trim(a)) = 2) Then
            c = 17 ' dettaglio x singolo obj 
        End If

        If (Trim(a) = StringTable.GetString2(59232) And Len(Trim(a)) = 3) Then
            c = 18  '****** dettaglio cod articolo riga x riga 
        End If


        If (Trim(a) = StringTable.GetString2(59242) And Len(Trim(a)) = 3) Then

            c = 19 ' *** dettaglio x categoria articolo riga x riga  
        End If


        If (Trim(a) = StringTable.GetString2(59252) And Len(Trim(a)) = 3) Then

            c = 20 ' *** dettaglio x sottocategoria articolo riga x riga  
        End If

        If (Trim(a) = StringTable.GetString2(132828) And Len(Trim(a)) = 2) Then

            c = 21 'riassuntiva il rag. riassuntiva deve contenere le categorie
        End If

        If (Trim(a) = StringTable.GetString2(132836) And Len(Trim(a)) = 3) Then

            c = 22 ' dettaglio x singolo obj 
        End If

        If (Trim(a) = StringTable.GetString2(132846) And Len(Trim(a)) = 3) Then
            c = 23  '****** dettaglio cod articolo riga x riga 
        End If


        If (Trim(a) = StringTable.GetString2(132856) And Len(Trim(a)) = 3) Then
            c = 24 ' *** dettaglio x categoria articolo riga x riga  
        End If

    End Sub


End Module
End Namespace
