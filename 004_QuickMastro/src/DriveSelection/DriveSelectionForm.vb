' Lets the user choose the working drive for the data path and stores that choice in cpath.dbf,
' opened through the Apollo table API, whose open, navigate and close calls act on one current
' table and must be paired with sx_Close. The constructor reads the saved path and the network
' flag from the file and fills the drive list, the textbox and the checkbox. It then runs
' VerificaConto, which can end the application. Changing the drive in the list or the textbox
' updates the label and the checkbox. cmdOK_Click rewrites both records, prepares the new drive
' and checks the account again before returning OK.
Imports QuickMastro.MsgBoxOverrides
Imports SessionState
Imports DatabaseSetup
Imports Data
Imports CodeValues
Imports ApolloFormatting
Imports AmountTools
Imports Activation

Namespace DriveSelection
Friend Class DriveSelectionForm
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Holds the network flag read from the second record, where "S" turns on the network
        ' layout.
        Dim PATHNET As String = ""
        ' Open file to read the DBF Directory
        On Error GoTo err_handler

        Dim sDiscoDiLavoro As String = ""
        Dim iPos As Integer
        Dim sFilePath As String = CStr(SetupInstaller.DataFolder & "\cpath.dbf")

        iPos = BatchRunner.TryOpenUniqueFile(sFilePath, "CHIAPA", "396")
        If iPos >= 0 Then
            'trovato
            sDiscoDiLavoro = Trim(Apollo.ApolloAPI.sx_GetString("disco"))
            Apollo.ApolloAPI.sx_Go(2)

            ' If the file has no second record, a blank one is appended so the read below gives an
            ' empty flag rather than failing at end of file.
            If Apollo.ApolloAPI.sx_Eof() Then Apollo.ApolloAPI.sx_AppendBlank()

            PATHNET = Trim(Apollo.ApolloAPI.sx_GetString("disco"))

            Apollo.ApolloAPI.sx_Close()
        End If

        ' An empty saved path, or one whose directory is missing, falls back to drive C followed
        ' by the product code.
        If sDiscoDiLavoro = "" OrElse IO.Directory.Exists(sDiscoDiLavoro) = False Then
            'correggiLo!
            sDiscoDiLavoro = CStr("C" & AppState.ProductCode)
        End If

        ' Splits the path into a drive letter and the rest: "D:\MASTRO" gives ClientCode "D", iLen
        ' 8 and ClientRegion ":\MASTRO".
        AppState.ClientCode = UCase(Mid(sDiscoDiLavoro, 1, 1))
        Dim iLen As Short = CShort(Len(Trim(sDiscoDiLavoro)) - 1)
        AppState.ClientRegion = Mid(sDiscoDiLavoro, 2, iLen)

        Dim strDrives() As String
        strDrives = System.IO.Directory.GetLogicalDrives()
        For Each d As String In strDrives
            ListDrive.Items.Add(d)
        Next
        ' The appended space keeps Mid returning exactly one character for the drive letter.
        ListDrive.Text = Mid(sDiscoDiLavoro & Space(1), 1, 1)

        Me.txtDiscoDiLavoro.Text = Mid(sDiscoDiLavoro & Space(1), 1, 1)

        'Resetto la label
        Me.lblPathConta.Text = sDiscoDiLavoro

        Me.chkPATHNET.Checked = False
        ' Only a drive other than C may use the network layout, and a saved "S" flag replaces
        ' ClientRegion with "\DATI\".
        If UCase(Me.txtDiscoDiLavoro.Text).Trim <> "C" Then
            Me.chkPATHNET.Enabled = True
            'imposto il valore di default come in PRO20...
            If PATHNET = "S" Then
                Me.chkPATHNET.Checked = True
                AppState.ClientRegion = "\DATI\"
            End If
        End If

        ' Runs after the path state is set and may close the form and exit the application.
        VerificaConto()

        Exit Sub
' Shows the error details, and Resume Next continues at the statement after the one that failed,
' so construction goes on.
err_handler:
        MsgBox(Err.Description & vbCrLf & Err.GetException().Message & vbCrLf & Err.Number.ToString & vbCrLf & Err.Source, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "FormImpostaPath")

        Resume Next
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdImpostaPath_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles MyBase.KeyDown

        Dim KeyAscii As Short = eventArgs.KeyCode
        ' Dividing KeyData by &H10000 leaves the modifier bits, where Ctrl alone gives 2, so
        ' Ctrl+Shift (3) does not match.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If Shift = 2 And KeyAscii = System.Windows.Forms.Keys.Tab Then
            ' Ctrl+Tab moves to the next control in tab order, wrapping after the last.
            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        End If
    End Sub
    Private Sub cmdImpostaPath_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load

    End Sub
    Sub ShowDrivePath()
        Dim sRete As String
        ' Drops the first character of ClientRegion, e.g. ":\MASTRO" becomes "\MASTRO".
        sRete = Mid(AppState.ClientRegion, 2, Len(AppState.ClientRegion) - 1)
        Me.chkPATHNET.Text = "Il percorso indicato punta ad una directory di rete (PATHNET)." + sRete + ")."
        Me.chkPATHNET.Enabled = False
        ' On drive C the network option is cleared and ClientRegion goes back to the product code,
        ' and the label is rebuilt from those values.
        If UCase(Me.txtDiscoDiLavoro.Text) <> "C" Then
            Me.chkPATHNET.Enabled = True
        Else
            Me.chkPATHNET.Checked = False
            AppState.ClientRegion = AppState.ProductCode
            'nell'etichetta non scrivo anche il path di rete....
            Me.lblPathConta.Text = Me.txtDiscoDiLavoro.Text & AppState.ClientRegion
        End If
    End Sub
    Private Sub VerificaConto()

        AppState.AdeguamentoAnno = 66
        Dim bExist As Boolean = False
        Try
            Dim PATH_Str As String = ""
            ' The scan below reads the descri and codice fields of the table this call leaves
            ' current.
            BatchRunner.EnsureFileReady(PATH_Str)

            Apollo.ApolloAPI.sx_GoTop()
            ' Walks the table from the top and stops at the first record whose decoded fields
            ' match both PathCliente and ArchiveDocumentType.
            While Apollo.ApolloAPI.sx_Eof() = False
                Dim Pat_Chiave As String
                Dim Patstr As String
                Patstr = Apollo.ApolloAPI.sx_GetString("descri")
                Pat_Chiave = Apollo.ApolloAPI.sx_GetString("codice")
                If Trim$(AppState.PathCliente) = Trim$(DataHelper.DecodeFiscalCode(Patstr, False)) And Trim$(AppState.ArchiveDocumentType) = Trim$(DataHelper.DecodeFiscalCode(Pat_Chiave, False)) Then
                    bExist = True
                    Exit While
                End If
                Apollo.ApolloAPI.sx_Skip(1)
            End While
            ' With no match, the user is told, the table and form are closed, and the application
            ' exits.
            If Not bExist Then
                MsgBox("Il conto " & AppState.ArchiveDocumentType & " non è censito!", MsgBoxStyle.Critical, "Cambia Path")
                Apollo.ApolloAPI.sx_Close()
                Me.Close()
                AppHelpers.ExitApplication(False, "")
            End If
        Catch ex As Exception

        End Try
        ' Runs whether the scan finished or threw an exception.
        Apollo.ApolloAPI.sx_Close()

    End Sub

    Private Sub txtDiscoDiLavoro_TextChanged(sender As Object, e As EventArgs) Handles txtDiscoDiLavoro.TextChanged
        ' The constructor sets the textbox before the form is visible, so checks at that point are
        ' skipped.
        If Me.Visible Then
            On Error GoTo lbl_Errore
            Dim n As String = UCase(Mid(Me.txtDiscoDiLavoro.Text & Space(1), 1, 1))
            ' An invalid letter is replaced with "C", and that assignment re-enters this handler,
            ' which then checks "C".
            If Not IO.Directory.Exists(n.Trim & ":") Then
                MsgBox("Disco " & n & CStr(" non valido."), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Cambia Path")
                n = CStr("C")
                Me.txtDiscoDiLavoro.Text = n
            End If
            Me.ListDrive.Visible = False
            Me.Label1.Visible = False
            Dim r As String = Me.lblPathConta.Text
            ' Replaces only the drive letter in the label and keeps the rest of the path.
            Me.lblPathConta.Text = n & Mid(r, 2, Len(r) - 1)
            ShowDrivePath()
        End If
        Exit Sub
' Errors here, such as Mid getting a negative length from an empty label, only hide the list and
' its caption.
lbl_Errore:
        Me.ListDrive.Visible = False
        Me.Label1.Visible = False
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdApplica.Click
        Dim PathFile As String

        On Error GoTo lbl_Errore
        ' Nothing is changed unless the "GENERALI" field may be edited.
        If LicenseChecks.IsFieldEditable("GENERALI", False) Then
            Dim ChiaveAttuale As String
            Dim PathAttuale As String
            Dim Ntemp As Integer
            Dim pathnet As String
            Dim iPos As Integer
            ' Saves the current drive so it can be restored if the new one has no \DATI\ folder.
            Dim Bte As String = AppState.ClientCode

            AppState.ClientCode = UCase(Mid(Me.txtDiscoDiLavoro.Text, 1, 1))
            ' The chosen drive is accepted only if X:\DATI\ exists on it.
            If IO.Directory.Exists(AppState.ClientCode & ":\DATI\") = False Then
                MsgBox("Disco " & AppState.ClientCode & CStr(" non valido."), MsgBoxStyle.Information, "Cambia Path")
                AppState.ClientCode = Bte
                Exit Sub
            End If

            Dim Disco1 As Short
            Dim sPth1_v32 As String = CStr(SetupInstaller.DataFolder & "\cpath.dbf")

            iPos = BatchRunner.TryOpenUniqueFile(sPth1_v32, "CHIAPA", "396")
            If iPos >= 0 Then
                'trovato
                Apollo.ApolloAPI.sx_Go(1)
                PathFile = Apollo.ApolloAPI.sx_GetString("disco").TrimEnd
                Disco1 = CShort(Len(PathFile) - 1)
                ' The first character is replaced, e.g. "C:\MASTRO"
                ' becomes "D:\MASTRO".
                PathFile = AppState.ClientCode & Mid(PathFile, 2)

                Apollo.ApolloAPI.sx_Go(2)
                If Apollo.ApolloAPI.sx_Eof() Then Apollo.ApolloAPI.sx_AppendBlank()

                pathnet = "N"
                If chkPATHNET.Checked = True Then pathnet = CStr("S")

                ' Record 2 stores the network flag as "S" or "N".
                Apollo.ApolloAPI.sx_Replace("disco", 1024, ByteConverter.ToDefaultBytes(pathnet))
                ' In network mode the stored prefix is built from the drive letter and "\DATI\",
                ' otherwise it is the saved path with its first character replaced.
                If pathnet = CStr("S") Then
                    AppState.ClientRegion = "\DATI\"
                    AppState.PathSeparatorPrefix = CStr(AppState.ClientCode & AppState.ClientRegion)
                Else
                    AppState.PathSeparatorPrefix = PathFile
                End If
                Apollo.ApolloAPI.sx_Go(1)
                ' PathSeparatorPrefix is recomputed above from the flag and the new disk, and
                ' written to record 1.
                Apollo.ApolloAPI.sx_Replace("disco", 1024, ByteConverter.ToDefaultBytes(AppState.PathSeparatorPrefix))

                Apollo.ApolloAPI.sx_Close()
            Else

                Me.Close()
                End
            End If

            Me.lblPathConta.Text = PathFile

            ' The new drive is prepared before the account table is opened and searched on it.
            SetupInstaller.PrepareInstallation(AppState.ClientCode)

            Dim bExist As Boolean
            Dim Temp As String = CStr("CHIAPA")
            BatchRunner.EnsureFileReady(Temp)
            Apollo.ApolloAPI.sx_GoTop()
            Ntemp = 1

            bExist = False
            ' Uses the same matching rule as VerificaConto, committing on a match. The end-of-file
            ' test comes after each skip, so the first record is always read.
            Do
                PathAttuale = Apollo.ApolloAPI.sx_GetString("descri")
                ChiaveAttuale = Apollo.ApolloAPI.sx_GetString("codice")
                If Trim$(AppState.PathCliente) = Trim$(DataHelper.DecodeFiscalCode(PathAttuale, False)) And Trim$(AppState.ArchiveDocumentType) = Trim$(DataHelper.DecodeFiscalCode(ChiaveAttuale, False)) Then
                    Apollo.ApolloAPI.sx_Commit()
                    bExist = True
                    Exit Do
                End If
                Apollo.ApolloAPI.sx_Skip(1)
                If Apollo.ApolloAPI.sx_Eof() Then Exit Do

            Loop
            If Not bExist Then
                Apollo.ApolloAPI.sx_Close()
                MsgBox("Il conto non è censito!", MsgBoxStyle.Critical, "Cambia Path")
                Me.Close()
                AppHelpers.ExitApplication(False, "")
            End If

            Apollo.ApolloAPI.sx_Close()
            ' OK is returned only after both records are rewritten and the account is found.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If


        Exit Sub

' Any runtime error in this handler shows its description and ends the process.
lbl_Errore:

        MsgBox(Err.Description, MsgBoxStyle.Information, "Cambia Path")
        Me.Close()
        End

    End Sub

    Private Sub ListDrive_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListDrive.SelectedIndexChanged
        Dim l As String = Me.lblPathConta.Text
        ' Copies the drive letter from the list into the label and the textbox, and the textbox
        ' change triggers its validation once the form is visible.
        Me.lblPathConta.Text = Mid(Me.ListDrive.Text, 1, 1) & Mid(l, 2, Len(l) - 1)
        Me.txtDiscoDiLavoro.Text = Mid(Me.ListDrive.Text, 1, 1)
        If Me.Visible Then Me.txtDiscoDiLavoro.Enabled = True
    End Sub
End Class
End Namespace
