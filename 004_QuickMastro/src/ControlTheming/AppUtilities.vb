' Routines in this module work over a semicolon-separated file at
' SessionState.AppState.LastOperatorNote and over Sx_-accessed data files whose names are built
' from SessionState.AppState parts. LoadMatchingRecords reads that file through ReadCsvLines and
' maps matching rows to GridRecord objects. RemoveMatchingRecords instead loads it into a grid,
' hides matching rows and saves the grid back to the same path. ExportCodeTableToCsv walks an
' opened data file record by record into a grid and saves it to a caller-given path.
' ArchiveDbFiles opens data files with Sx_Use and builds index tags, closing all files after each
' one.
#Region "Imports"

Imports System.IO
Imports Apollo.ApolloAPI
Imports UC_FLEXGRID
Imports QuickMastro
#End Region

Namespace ControlTheming
Partial Module AppUtilities

    ''' <summary>
    ''' Returns an empty list when the file is missing, and whatever was collected so far if an
    ''' exception is shown. A non-empty codCli selects every row whose field 1 equals it
    ''' numerically. Otherwise only the first row matching linkID, linkType and refCliente on fields
    ''' 8, 10 and 9 is taken.
    ''' </summary>
    Public Function LoadMatchingRecords(codCli As String, Branch As String, linkID As String, linkType As Integer, refCliente As String) As List(Of GridRecord)
        Dim ZZ As New List(Of GridRecord)
        Try
            'Carico il file di rilancio consigliato se questo esiste
            If File.Exists(SessionState.AppState.LastOperatorNote) Then
                Dim C() As String
                Dim B As String
                Dim interlocutoriLines As List(Of String) = ReadCsvLines(SessionState.AppState.LastOperatorNote, True)
                ' With no lines Y is -1 and the loop body never runs.
                Dim Y = interlocutoriLines.Count - 1
                For i = 0 To Y
                    B = interlocutoriLines(i)
                    ' Skips blank pieces, such as the empty element left after a final carriage
                    ' return.
                    If B.Trim = "" Then Continue For
                    C = B.Split(";")
                    If C.Length > 3 Then
                        Dim appFound As Boolean = False
                        Dim rilCodice As String = C(0)
                        Dim rilCodCliente As String = C(1)
                        Dim rilRefCliente As String = C(2)
                        Dim rilCodLinea As String = C(3)
                        Dim rilLinkType As String = C(4)
                        Dim rilInterlocutore As String = C(5)
                        ' Val reads only the leading numeric part, so a non-numeric amount becomes
                        ' 0.
                        Dim rilImporto As Decimal = Val(C(6))
                        Dim rilBranch As String = C(7)
                        Dim rilEstremi As String = C(8)
                        Dim rilCodApp As String = C(9)
                        Dim rilCodID As String = C(10)
                        Dim rilIndice As Decimal = Val(C(11))
                        If codCli <> "" Then
                            ' Numeric comparison ignores formatting: "0042" and "42" both give 42
                            ' and match; an empty field gives 0 and matches codCli "0".
                            If Val(rilCodCliente) = Val(codCli) Then

                                Dim RilInt As New GridRecord
                                With RilInt
                                    ' The mapping does not follow the property names: Branch gets
                                    ' the link-type field, Comment the amount, Contact the app
                                    ' code, Address field 10 and Department field 8.
                                    .Reference = rilCodCliente
                                    .Label = rilRefCliente
                                    .Account = rilCodLinea
                                    .Owner = rilInterlocutore
                                    .Region = rilBranch
                                    .Branch = rilLinkType
                                    .Comment = rilImporto
                                    .Amount = rilIndice
                                    .Address = rilCodID
                                    .Contact = rilCodApp
                                    .Department = rilEstremi
                                End With

                                ZZ.Add(RilInt)
                            End If
                        Else
                            ' Rows whose field 8 starts with this table string are never matched
                            ' in this mode.
                            If Not rilEstremi.StartsWith(Resources2.StringTable.GetString2(102468)) Then
                                ' And, not AndAlso, so all three Val comparisons are evaluated for
                                ' every row.
                                If Val(rilEstremi) = Val(linkID) And linkType = Val(rilCodApp) And Val(refCliente) = Val(rilCodID) Then
                                    Dim RilInt As New GridRecord
                                    With RilInt
                                        .Reference = rilCodCliente
                                        .Label = rilRefCliente
                                        .Account = rilCodLinea
                                        .Owner = rilInterlocutore
                                        .Region = rilBranch
                                        .Branch = rilLinkType
                                        .Comment = rilImporto
                                        .Amount = rilIndice
                                        .Address = rilCodID
                                        .Contact = rilCodApp
                                        .Department = rilEstremi
                                    End With

                                    ZZ.Add(RilInt)
                                    ' Stops at the first hit, so this mode returns at most one
                                    ' record.
                                    Exit For
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1325362))
        End Try
        Return ZZ
    End Function

    ''' <summary>
    ''' Matching rows are marked hidden in a grid before the grid is saved to the file it was read
    ''' from. The form only hands the grid through SetGriglia before loading.
    ''' </summary>
    Public Sub RemoveMatchingRecords(codRel As String, codCli As String, idLine As Integer, linkType As String, refCliente As String)
        Try
            'Carico il file di rilancio consigliato se questo esiste
            If File.Exists(SessionState.AppState.LastOperatorNote) Then
                Dim GrDiC As New UC_DataGridView
                Dim fac As New frm_FT_DicIntento
                fac.SetGriglia(GrDiC)
                GrDiC.LoadGridContentCSV(SessionState.AppState.LastOperatorNote, Resources2.StringTable.GetString2(103478), Resources2.StringTable.GetString2(1956))

                ' Forces twelve columns so TextMatrix can read up to column 11 even for short
                ' rows.
                GrDiC.ColumnCount = 12
                Dim interlocutoriLines As New List(Of String)
                For i = 0 To GrDiC.RowCount - 1
                    ' Column positions here differ from the field order used by
                    ' LoadMatchingRecords: column 8 is compared with codRel, column 9 with codCli
                    ' and column 10 with idLine.
                    Dim BarCode As String = GrDiC.TextMatrix(i, 0).Trim
                    Dim rrefCli As String = GrDiC.TextMatrix(i, 1).Trim
                    Dim Interlocutore As String = GrDiC.TextMatrix(i, 2).Trim
                    Dim rCodCliente As String = GrDiC.TextMatrix(i, 8).Trim
                    Dim rCodLinea As String = GrDiC.TextMatrix(i, 9).Trim
                    Dim rCodApp As String = GrDiC.TextMatrix(i, 10).Trim
                    Dim rImporto As Decimal = Val(GrDiC.TextMatrix(i, 11))
                    ' Rows whose column 8 starts with "PEX" are matched only by exact reference
                    ' text; all others by three numeric comparisons.
                    If Not rCodCliente.StartsWith("PEX") Then
                        If Val(rCodCliente) = Val(codRel) And Val(codCli) = Val(rCodLinea) And Val(idLine) = Val(rCodApp) Then
                            GrDiC.RowHidden(i) = True
                        End If
                    Else
                        ' An empty or blank refCliente hides no "PEX" row; the comparison itself
                        ' is case-sensitive and trims only the row value.
                        If refCliente.Trim <> "" Then
                            If refCliente = rrefCli Then
                                GrDiC.RowHidden(i) = True
                            End If
                        End If
                    End If
                Next
                ' Saved with the same two table strings used for loading, so the file keeps the
                ' format it was read in.
                GrDiC.SaveGridContentCSV(SessionState.AppState.LastOperatorNote, Resources2.StringTable.GetString2(103478), Resources2.StringTable.GetString2(1956))
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1325420))
        End Try
    End Sub

    ''' <summary>
    ''' Rows come from the file opened by TryOpenUniqueFile; fac is only used to attach the grid.
    ''' </summary>
    Public Sub ExportCodeTableToCsv(fn As String, ByRef fac As frm_FT_DicIntento)
        Try
            'Carica il file con i codici paesi
            Dim GrDiC As New UC_DataGridView
            Dim frmP As New ProgressDialogs.ProgressForm
            ' Marquee style with Value at Maximum gives a continuous animation, since the record
            ' count is not known ahead.
            frmP.ProgressBar.Style = ProgressBarStyle.Marquee
            frmP.ProgressBar.Maximum = 100
            frmP.ProgressBar.Value = 100
            frmP.labeltop.Text = Resources2.StringTable.GetString2(1325480)
            frmP.labelfondo.Text = Resources2.StringTable.GetString2(130072)
            frmP.Show()

            fac.SetGriglia(GrDiC)

            ' Str prefixes a space for positive numbers, so for a year such as 2024 the trimmed
            ' "2024" yields "24".
            Dim AaAa As String = Mid(Str(Now.Year).Trim, 3, 2)
            Dim CurFile As String = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + SessionState.AppState.SpacerTwenty + SessionState.AppState.WebsiteUrl & AaAa & Resources2.StringTable.GetString2(90252)
            Dim i As Integer = Data.BatchRunner.TryOpenUniqueFile(CurFile, "", Resources2.StringTable.GetString2(396))
            ' A non-positive result means the file was not opened; nothing is read or saved and
            ' the progress form is closed.
            If i > 0 Then
                Dim RigaCli As Integer = 1

                Do
                    ' Records are addressed by 1-based number and the loop ends when Sx_Eof
                    ' reports non-zero after positioning.
                    Sx_Go(RigaCli)
                    If Sx_Eof() <> 0 Then Exit Do

                    Dim Codice As String = Sx_GetString(Resources2.StringTable.GetString2(103644)).Trim
                    Dim Descrizione As String = Sx_GetString(Resources2.StringTable.GetString2(31548)).Trim
                    Dim CodIso2 As String = AmountTools.AppHelpers.NormalizeCode(Sx_GetString(Resources2.StringTable.GetString2(110460)).Trim)
                    Dim Rel As String = Sx_GetString(Resources2.StringTable.GetString2(1325546)).Trim
                    Dim Linea As String = Sx_GetString(Resources2.StringTable.GetString2(1325566)).Trim
                    Dim App As String = Sx_GetString(Resources2.StringTable.GetString2(1325584)).Trim

                    ' Records with an empty normalized code, or whose line value is zero or
                    ' non-numeric, are skipped but still advance RigaCli.
                    If CodIso2 <> "" AndAlso Val(Linea) <> 0 Then
                        Dim Stato As String = Resources2.StringTable.GetString2(102468)
                        Dim codInt As String = Resources2.StringTable.GetString2(102468)
                        Dim Interlocutore As String = Resources2.StringTable.GetString2(102468)
                        Dim Numero As String = Resources2.StringTable.GetString2(1580)
                        ' One row per kept record: a prefix plus the formatted record number, then
                        ' the fields joined by the same separator string, with three columns
                        ' filled by one fixed table string.
                        GrDiC.AddItem(Resources2.StringTable.GetString2(48970) & RigaCli.ToString(Resources2.StringTable.GetString2(103462)) + Resources2.StringTable.GetString2(11550) + Codice + Resources2.StringTable.GetString2(11550) + Descrizione + Resources2.StringTable.GetString2(11550) + CodIso2 + Resources2.StringTable.GetString2(11550) + Rel + Resources2.StringTable.GetString2(11550) + Linea + Resources2.StringTable.GetString2(11550) + App + Resources2.StringTable.GetString2(11550) + Stato & Resources2.StringTable.GetString2(11550) + codInt + Resources2.StringTable.GetString2(11550) + Interlocutore + Resources2.StringTable.GetString2(11550) + Numero, -1)
                    End If
                    RigaCli += 1
                    ' Repaints the progress form on each record, since the loop blocks the message
                    ' loop.
                    frmP.Refresh()
                Loop
                ' Closed before saving, after the Sx_Eof exit.
                Sx_Close()

                ' Unlike RemoveMatchingRecords, a fourth argument False is passed to the save.
                GrDiC.SaveGridContentCSV(fn, Resources2.StringTable.GetString2(103478), Resources2.StringTable.GetString2(1956), False)

            End If
            frmP.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
        End Try
    End Sub

    ''' <summary>
    ''' Throws if the file does not exist, so callers check File.Exists first. Replace removes every
    ''' occurrence of the header string, not only the first line.
    ''' </summary>
    Public Function ReadCsvLines(path As String, Optional removeHeader As Boolean = True) As List(Of String)
        Dim linRel As String = File.ReadAllText(path)
        Dim riL As New List(Of String)
        If removeHeader Then
            linRel = linRel.Replace(Resources2.StringTable.GetString2(1956), "")
        End If
        linRel = linRel.Replace(Resources2.StringTable.GetString2(11544), "")
        ' Splits on carriage return only; a trailing one leaves an empty last element for callers
        ' to skip.
        Dim XB() As String = linRel.Split(ChrW(13))
        For Each codLine As String In XB
            riL.Add(codLine)
        Next
        Return riL
    End Function

    ''' <summary>
    ''' Two phases: one fixed-name file indexed once, then a window of five numbered files, each
    ''' indexed only if present.
    ''' </summary>
    Public Sub ArchiveDbFiles()

#Region "GLN"

        'QUESTA ROUTINE SERVE A CREARE I FILES DI DBF DELLA TABELLA GLN
        Dim FILEGLN As String = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + SessionState.AppState.ButtonUndoText + Resources2.StringTable.GetString2(90252)
        ' Same name stem as FILEGLN with another suffix; any existing copy is deleted before the
        ' open.
        Dim FILExERR As String = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + SessionState.AppState.ButtonUndoText + Resources2.StringTable.GetString2(177568)
        If Dir(FILExERR, vbNormal) <> "" Then File.Delete(FILExERR)
        ' The result is also kept in BatchRunner.FileUseResult; zero is treated as a failed open.
        Data.BatchRunner.FileUseResult = Sx_Use(FILEGLN, Resources2.StringTable.GetString2(552514), 2, 3)
        Dim RlEsc As Integer
        If Data.BatchRunner.FileUseResult = 0 Then
            MsgBox(Resources2.StringTable.GetString2(265868) & FILEGLN, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
        Else
            ' Index creation is attempted only when exactly 18 fields are present.
            If Sx_FieldCount() <> 18 Then
                MsgBox(Resources2.StringTable.GetString2(1325604) & FILEGLN & Resources2.StringTable.GetString2(1325626), MsgBoxStyle.OkOnly, "")
            Else
                RlEsc = Sx_IndexTag(0L, Resources2.StringTable.GetString2(30350), Resources2.StringTable.GetString2(1325796), 0, 0, "")

                ' A zero result from Sx_IndexTag is reported as a failed index.
                If RlEsc = 0 Then
                    MsgBox(Resources2.StringTable.GetString2(561372) & FILEGLN, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                End If
            End If
        End If
        ' Runs on every path, so no file stays open when the numbered files are processed.
        Sx_CloseAll()
#End Region

#Region "CODICI PROVINCIA / COMUNE / CAP "

        ' Takes characters 9-10 of CurrentDateTimeText: "27" gives 22 to 26. The upper bound is
        ' computed before clamping, so "06" gives 1, clamped to 3, and the range is 3 to 5.
        Dim RigaCli As Integer = Val(Mid(SessionState.AppState.CurrentDateTimeText, 9, 2)) - 5
        Dim RigaClM As Integer = RigaCli + 4
        If RigaCli < 3 Then RigaCli = 3
        For i = RigaCli To RigaClM
            Dim FILECAP As String = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + Trim(SessionState.AppState.SpacerTwenty) + SessionState.AppState.ButtonUndoText + Format(i, Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(90252)
            Dim FILECAPERR As String = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + Trim(SessionState.AppState.SpacerTwenty) + SessionState.AppState.ButtonUndoText + Format(i, Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(177568)
            If File.Exists(FILECAP) Then 'non aggiungo i file se non esiste il file dbf
                If File.Exists(FILECAPERR) Then File.Delete(FILECAPERR)
                ' On a failed open the number is reported and skipped without closing anything.
                If Sx_Use(FILECAP, Resources2.StringTable.GetString2(1325832), 2, 3) = 0 Then
                    MsgBox(Resources2.StringTable.GetString2(37632) & FILECAP, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    Continue For
                End If
                Dim FILECAP_KEY As String = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + Trim(SessionState.AppState.SpacerTwenty) + SessionState.AppState.ButtonUndoText + Format(i, Resources2.StringTable.GetString2(498))
                ' Unlike the first phase, the tag call receives the file's name stem instead of
                ' 0L.
                Dim RlTag As Integer = Sx_IndexTag(FILECAP_KEY, Resources2.StringTable.GetString2(30350), Resources2.StringTable.GetString2(1325842), 0, 0, "")
                If RlTag = 0 Then
                    ' The message shows the error-file name rather than the data file name.
                    MsgBox(Resources2.StringTable.GetString2(561372) & FILECAPERR, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                End If
                ' Closed after each file so the next Sx_Use starts with nothing open.
                Sx_CloseAll()
            End If
        Next

#End Region

    End Sub

End Module
End Namespace
