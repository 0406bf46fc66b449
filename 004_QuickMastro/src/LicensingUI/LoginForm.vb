' Runs the login dialog: on load it reads up to 121 operator records into the sUser table, and OK
' compares the typed credentials against that table. On a match, OK reopens the matching record,
' marks it and copies identifying values into SessionState.AppState. OK never reads credentials
' from the database itself, so it depends on the table LoginForm_Load has filled. Each database
' access follows one order: EnsureFileReady opens the file, sx_ calls move and read or write the
' current record, and sx_CloseAll ends the access. The caller learns the outcome through
' LoginSucceeded after the form hides itself, while F7 can instead shut down the whole
' application.
Imports Apollo
Imports QuickMastro

Namespace LicensingUI
Partial Friend Class LoginForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rows 1 to 130 hold one operator each, and columns 1 to 4 hold the first five decoded
    ''' characters of CODIPAR, the first five of PW, the MODELOPER value and the number from the
    ''' first two decoded characters of QUALIFICA.
    ''' </summary>
    Dim sUser(130, 4) As String

    ''' <summary>
    ''' Set False on load and on cancel, and True only when OK finds a match.
    ''' </summary>
    Public LoginSucceeded As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' When SessionState.AppState.JaQoB9TTp0T is zero, the setup routine runs before the form
        ' is ever shown.
        If SessionState.AppState.JaQoB9TTp0T = 0 Then FolderSetup.SetupRoutines.RunSetup()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        LoginSucceeded = False
        ' Hiding instead of closing keeps the instance, so LoginSucceeded can still be read.
        Hide()
    End Sub

    Private Sub cmdLicenza_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdLicenza.Click
        Dim frmLIC As New App.About.AboutForm

        frmLIC.ShowDialog()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        Dim sOperatore As String
        Dim apx As Integer
        Dim f As Integer = 0
        Dim indirizzo As Integer
        Dim nFileDatabase As Int32
        Dim Password, UserName As String
        Dim message As String

        Password = txtPassword.Text
        UserName = txtUserName.Text

        ' Or evaluates both sides, so an empty value in either field enters this branch.
        If Password = "" Or UserName = "" Then

            MsgBox("Attenzione digitare Nome Utente e Password per accedere all'applicazione", MsgBoxStyle.Information, EVLEDEX_TITOLO)
            message = "Asymptote"

            Global.Data.BatchRunner.EnsureFileReady(message)

            ' Record numbers 1 to JaQoB9TTp0T are visited, and with JaQoB9TTp0T at zero the body
            ' never runs.
            For nFileDatabase = 1 To SessionState.AppState.JaQoB9TTp0T

                ApolloAPI.sx_Go(nFileDatabase)

                'SE E' LA PRIMA, IMPOSTIAMO USER E PASS DI DEFAULT
                If nFileDatabase = 1 Then
                    Dim i2 As String = ""
                    ' Ten trailing spaces are appended to the encoded value before it is converted
                    ' to bytes and stored.
                    i2 = CodeValues.DataHelper.EncodeWithMapper(i2) + Space(10)
                    Dim i3 As String = ""
                    i3 = CodeValues.DataHelper.EncodeWithMapper(i3) + Space(10)
                    '_set UT
                    ApolloAPI.sx_Replace("CODUTE", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(i3))
                    '_set PA
                    ApolloAPI.sx_Replace("PAUTE", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(i2))
                    ' Both fields end up empty, so the matching loop after this branch runs with
                    ' empty credentials.
                    txtUserName.Text = ""
                    txtPassword.Text = ""
                    'I NUOVI VALORI DELL'INPUT
                    UserName = txtUserName.Text
                    Password = txtPassword.Text
                End If

                ' MODELOPER is blanked on every visited record, not only the first, and sx_Commit
                ' writes each record before the loop moves on.
                ApolloAPI.sx_Replace("MODELOPER", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                ApolloAPI.sx_Commit()
            Next

            ApolloAPI.sx_CloseAll()
            MsgBox("Creato il database di input", MsgBoxStyle.Information, EVLEDEX_TITOLO)

        End If


        ' There is no Exit For, so when several rows match, apx ends on the last one.
        For indirizzo = 1 To SessionState.AppState.JaQoB9TTp0T

            ' Trim on both sides lets the space-padded table entries equal shorter input: a typed
            ' "ab" equals a stored "ab   ". Password is checked against column 1 and user name
            ' against column 2.
            If (Trim(Password) = Trim(sUser(indirizzo, 1))) And (Trim(UserName) = Trim(sUser(indirizzo, 2))) Then

                f = 1
                apx = indirizzo
            End If
        Next indirizzo

        If f = 1 Then

            message = "Asymptote"

            Global.Data.BatchRunner.EnsureFileReady(message)

            ' apx, the matching table row, is used as the record number to move to.
            ApolloAPI.sx_Go(apx)

            ApolloAPI.sx_Replace("MODELOPER", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("No"))

            ' CODUTE and QUALIFICA are read from the same record after MODELOPER is set to "No".
            SessionState.AppState.SqSoag5EgYe = ApolloAPI.sx_GetInteger("CODUTE")
            sOperatore = ApolloAPI.sx_GetString("QUALIFICA")
            SessionState.AppState.mpxoafpm0rq = CStr(apx)
            ApolloAPI.sx_CloseAll()

            'IMPOSTA I 5 CARATTERI CHE IDENTIFICANO L'AZIENDA      PER DECODIFICARE
            SessionState.AppState.ArchiveDocumentType = Mid(UserName + Space(5), 1, 5)
            ' Padding before Mid guarantees exactly five characters, so "abc" becomes "abc  ".
            SessionState.AppState.e4RoaQZDogj = Mid(Password + Space(5), 1, 5)
            ' The Space(1) and Space(2) padding lets each Mid return one character even when the
            ' decoded QUALIFICA is short: a decoded "7" gives "7" here and a space on the next
            ' line.
            SessionState.AppState.l5woaOyPAUt = Mid(CodeValues.DataHelper.DecodeFiscalCode(sOperatore, False) + Space(1), 1, 1)
            SessionState.AppState.NK4oaz7pf54 = Mid(CodeValues.DataHelper.DecodeFiscalCode(sOperatore, False) + Space(2), 2, 1)

            LoginSucceeded = True
            Hide()
        Else

            ' The form stays open and focus returns to the user name so the user can retry.
            MsgBox("L'accesso all'Applicazione è negato", MsgBoxStyle.Information, EVLEDEX_TITOLO)
            txtUserName.Focus()

        End If

    End Sub

    Private Sub LoginForm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = e.KeyCode
        ' Integer division by &H10000 moves the modifier flags down, giving 1 for Shift, 2 for
        ' Control and 4 for Alt, summed.
        Dim Shift As Short = e.KeyData \ &H10000

        Select Case KeyCode

            Case System.Windows.Forms.Keys.F7
                ' Under the ASYMLITE license, F7 only shows a message and the application keeps
                ' running.
                If Activation.LicenseChecks.DocumentType = "ASYMLITE" Then
                    MsgBox("Applicazione NON Attiva", MsgBoxStyle.Information, EVLEDEX_TITOLO)
                    KeyCode = 0
                    Exit Sub
                End If
                ' Only a Yes answer shuts down, and End then terminates the process right after
                ' the form closes.
                If MsgBox("Attenzione si vuole uscire definitivamente da " & EVLEDEX_TITOLO & " ??? ", MsgBoxStyle.YesNo + MsgBoxStyle.Question, EVLEDEX_TITOLO) = vbYes Then
                    AmountTools.AppHelpers.ShutdownApplication()
                    Me.Close()
                    End
                End If
        End Select
    End Sub

    Private Sub LoginForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim q As String
        Dim rDb As String
        Dim s As String
        Dim indirizzo As Integer
        ' indice marks the last step reached, and the Catch shows it after the error message to
        ' locate the failure.
        Dim indice As Integer = 0
        Dim bVuoto As Boolean

        Try

            'DISCO
            lblDISCO.Text = "DATABASE: " & UCase(SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion) & "...."

            ' Reset on every load, so an earlier success is not carried over.
            LoginSucceeded = False

            txtUserName.Text = ""
            txtPassword.Text = ""

            ' Every usable row is pre-filled with blanks of its column's width, so rows beyond the
            ' loaded records never hold Nothing.
            For indirizzo = 1 To 130
                sUser(indirizzo, 1) = Space(5)
                sUser(indirizzo, 2) = Space(5)
                sUser(indirizzo, 3) = Space(1)
                sUser(indirizzo, 4) = Space(2)
            Next indirizzo

            'APRIAMO IL DATABASE DEGLI OPERATORI
            indice = 1

            Dim i5 As String = ""
            Global.Data.BatchRunner.EnsureFileReady(i5)

            indice = 2

            ApolloAPI.sx_GoTop()
            ' Emptiness is taken here because the loop below reads a record before it tests for
            ' end of file.
            bVuoto = ApolloAPI.sx_Eof()

            indirizzo = 1
            While True

                indice = 3
                q = ApolloAPI.sx_GetString("CODIPAR")
                rDb = ApolloAPI.sx_GetString("PW")
                sUser(indirizzo, 3) = ApolloAPI.sx_GetString("MODELOPER")

                s = ApolloAPI.sx_GetString("QUALIFICA")

                sUser(indirizzo, 1) = Mid(CodeValues.DataHelper.DecodeFiscalCode(q, False), 1, 5)
                indice = 4
                sUser(indirizzo, 2) = Mid(CodeValues.DataHelper.DecodeFiscalCode(rDb, False), 1, 5)
                indice = 5
                ' Val turns the two decoded characters into a number, stored back as text, so "07"
                ' becomes "7".
                sUser(indirizzo, 4) = Val(Mid(CodeValues.DataHelper.DecodeFiscalCode(s, False), 1, 2))

                indice = 6

                ApolloAPI.sx_Skip(1)
                ' The loop stops at end of file or after storing row 121, so at most 121 of the
                ' 130 rows are filled.
                If ApolloAPI.sx_Eof() Or indirizzo > 120 Then Exit While

                indirizzo = indirizzo + 1

            End While

            ApolloAPI.sx_CloseAll()

            indice = 7

            ' An empty operator file shuts the application down, after the file has been closed.
            If bVuoto Then AmountTools.AppHelpers.ShutdownApplication()

            ' When CustomerName equals ActivationUrl, the trial image is shown instead of any
            ' edition image.
            If Activation.LicenseChecks.CustomerName = Activation.LicenseChecks.ActivationUrl Then
                PB_TRIAL.Visible = True
            Else
                Select Case Activation.LicenseChecks.DocumentType

                    Case "ASYMLITE"
                        ImageAziendaLight.Visible = True
                    Case "ASYMBOX"
                        imageFatturazione.Visible = True
                    Case "MONOUSER"
                        ImageMono.Visible = True
                    Case "SMALLEDITION"
                        ImageEdu.Visible = True
                    Case "ASYMOD"
                        imageCED.Visible = True
                    Case "THEREBYSWEPT"
                        imageSTUDIO.Visible = True
                    Case "GMASTER"
                        imageETS.Visible = True
                    ' Unknown license types fall back to the same image as ASYMLITE.
                    Case Else
                        ImageAziendaLight.Visible = True
                End Select
            End If

        Catch ex As Exception
            ' After the message, End terminates the program, so the login never continues past a
            ' failed load.
            MsgBox(ex.Message & " " & indice.ToString(), MsgBoxStyle.Exclamation, "MsgBox")
            End
        End Try

    End Sub

    Private Sub LoginForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        ' Shown fires once, on the form's first display.
        Call ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub
End Class
End Namespace
