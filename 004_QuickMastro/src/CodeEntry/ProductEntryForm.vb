' Registers one or more packing units of an article as records in the table opened by
' Data.BatchRunner.OpenNextNumeroLockFileTable, each record under its own serial code. When the
' form is shown, and again each time the article field is validated, it fills the article and
' proposes the next serial from the last record stored for that article. The auto-code button
' validates the input, then appends one record per unit, raising the trailing number of the serial
' and skipping codes that already exist. The sx_ calls act on whichever table is currently open,
' so each open is paired with an sx_Close.
Imports Apollo.ApolloAPI
Imports System.Text.RegularExpressions
Imports QuickMastro

Namespace CodeEntry
Friend Class ProductEntryForm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The caller sets these two public fields before showing the form, because Form_Shown reads
    ''' them.
    ''' </summary>
    Public _initialCode As String
    Public _initialUnit As String
	Private mHasChanged As Boolean = True
	''' <summary>
	''' Set by the Escape key. Once set, leaving the article field no longer runs the lookup, and no
	''' shown code clears it again.
	''' </summary>
	Private mbCancelShow As Boolean = False
	
	Private Sub cmdAutoCod_Click(sender As System.Object, e As System.EventArgs) Handles cmdAutoCod.Click
        Dim i As Integer
        Dim mCodArt As String
        Dim mScadenza As String
        Dim mUM As String
        Dim mDimensioni As String
        Dim mCodInterno As String
        Dim mMatricolaMag As String
        Dim mNumColli As Integer
        Dim mQta As Decimal
        Dim KO As Boolean

        KO = False
        ' Or evaluates both sides. The length is counted on the untrimmed text, so padding spaces
        ' count toward the minimum of 8.
        If Trim(txtCodMatricola.Text) = "" Or Len(txtCodMatricola.Text) < 8 Then
            MsgBox("Codice Matricola non congruente", MsgBoxStyle.Critical, SessionState.AppState.CompanyName)
            Exit Sub
        End If

        If SaveCheck() = False Then
            Exit Sub
        End If

        'SALVATAGGIO DI UNA O PIU' UNITA' DI CONFEZIONAMENTO
        mQta = Val(txtQta.Text)
        mCodArt = txtCodArticolo.Text
        mScadenza = txtScadenza.Text
        ' An expiry that is not a valid date is stored as an empty string.
        If IsDate(mScadenza) = False Then mScadenza = ""
        mUM = txtUM.Text
        mDimensioni = txtDimensioni.Text
        mCodInterno = txtCodInterno.Text
        mMatricolaMag = Trim(txtCodMatricola.Text)
        ' If Val gives 0, the loop below runs no times and nothing is appended.
        mNumColli = Val(txtNumColli.Text)


        ' When the table cannot be opened, nothing is saved and only the focus moves.
        If Data.BatchRunner.OpenNextNumeroLockFileTable("", True) Then
            sx_SetOrder(sx_TagArea("FAffe01"))
            Try
            For i = 1 To mNumColli
                ' A record is appended only when the seek returns 0. Any other result stops the
                ' loop and marks the run as incomplete.
                If sx_Seek(mMatricolaMag) = 0 Then
                    sx_AppendBlank()

                    sx_Replace("CODMATR", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(mMatricolaMag))
                    sx_Replace("CODART", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(mCodArt))
                    sx_Replace("SCAD", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(mScadenza))
                    sx_Replace("UM", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(mUM))
                    sx_Replace("DIMENS", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(mDimensioni))
                    sx_Replace("CODINT", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(mCodInterno))
                    sx_Replace("DESART", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))

                    sx_Replace("CODUBICAZ", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.ClientNote))
                    sx_Replace("NOMECOLLO", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))

                    sx_Replace("CODUTE", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.SqSoag5EgYe))
                    sx_PutDouble("IDUTE", 0)
                    sx_PutDouble("ID", Convert.ToDouble(mQta))

                    ' Each record is committed on its own, so units saved before a failure stay in
                    ' the table. That is why the incomplete message asks the user to check what
                    ' was loaded.
                    sx_Commit()
                Else
                    MsgBox("Codice Matricola: " & mMatricolaMag, MsgBoxStyle.Exclamation, SessionState.AppState.CompanyName)
                    KO = True
                    Exit For
                End If
                If Not KO Then
                    ' The trailing digits must follow a non-digit. For example, "PAL0000099" gives
                    ' "0000099", A is 99, and the next code is "PAL0000100". A serial made only of
                    ' digits, such as "12345678", does not match and stops the run after its first
                    ' unit was committed.
                    Dim reg As Regex = New Regex("[^0-9]([0-9]+)$")
                    Dim mm As Match = reg.Match(mMatricolaMag)
                    If mm.Success Then
                        Dim strNumberMatch As String
                        strNumberMatch = mm.Groups(1).Value
                        Dim A As Long = Long.Parse(strNumberMatch)
                        ' The loop keeps incrementing until the seek returns 0, so codes already
                        ' present are skipped. It also runs after the last unit, which leaves the
                        ' next free code ready for the field.
                        Do
                            A = A + 1
                            ' The prefix is kept up to the start of the group, including the
                            ' non-digit. The zero mask keeps the width, and it widens the code if
                            ' the number outgrows it.
                            mMatricolaMag = mMatricolaMag.Substring(0, mm.Groups(1).Index) & A.ToString(New String("0"c, strNumberMatch.Length))

                            If sx_Seek(mMatricolaMag) = 0 Then
                                Exit Do
                            End If
                        Loop
                    Else
                        MsgBox("Codice Prodotto Non Valido: ", MsgBoxStyle.Critical, SessionState.AppState.CompanyName)
                        KO = True
                        Exit For
                    End If
                End If
            Next i
            Finally
            ' Finally closes the table even when an exception leaves the loop early.
            sx_Close()
            End Try
            ' After a full run the field shows the next free code. After a stop it shows the code
            ' that failed.
            txtCodMatricola.Text = mMatricolaMag
            If KO Then
                MsgBox("Unita' Logistiche non Integrale." & vbCrLf & "Verificare quali sono state caricate a magazzino!", MsgBoxStyle.Information, SessionState.AppState.CompanyName)
            Else
                ' Str puts a leading space before a positive count.
                MsgBox(Str(mNumColli) & " Unita' di Confezione Caricate a Magazzino", MsgBoxStyle.Information, SessionState.AppState.CompanyName)

            End If
        End If
        cmdExit.Focus()
    End Sub
	
	Private Sub cmdExit_Click(sender As System.Object, e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
	End Sub
	
	''' <summary>
	''' Requires a non-blank article and a serial whose first non-space character is not "*".
	''' Appending a space makes Mid safe when the serial is empty.
	''' </summary>
	Private Function SaveCheck() As Boolean
        ' Verifica Del Form
        SaveCheck = False

        If Trim(txtCodArticolo.Text) = "" Then
            MsgBox("Codice Articolo Non Valido!", MsgBoxStyle.Critical, SessionState.AppState.CompanyName)
            Exit Function
        End If

        If Mid(Trim(txtCodMatricola.Text) & Space(1), 1, 1) = "*" Then
            MsgBox("Codice Pallet Non Valido!" & vbCrLf & "Carattere '*' Non Ammesso", MsgBoxStyle.Critical, SessionState.AppState.CompanyName)
            Exit Function
        End If

        SaveCheck = True
    End Function

    ''' <summary>
    ''' Takes the last record of the article in the FAff01 order and increments its serial. When the
    ''' article has no records, the result is ClientNote followed by "1". An empty article returns
    ''' "". An article of only spaces matches the empty mCodArt and gives " 1".
    ''' </summary>
    Public Function GetNextRegistrationCode(pCodArt As String) As String
        Dim mCodArt As String
        Dim mNumero As String

        GetNextRegistrationCode = ""
        mCodArt = ""
        mNumero = ""

        If pCodArt <> "" Then
            Data.BatchRunner.OpenNextNumeroLockFileTable("", True)
            sx_SetOrder(sx_TagArea("FAff01"))
            ' FilterLiteral picks a quote character that the code does not contain, so the filter
            ' expression stays well formed.
            sx_SetFilter("CODART =" & FilterLiteral(pCodArt))
            ' The bottom record in this order is taken as the latest serial of the article.
            sx_GoBottom()
            If sx_Eof() = 0 Then
                mCodArt = sx_GetString("CODART").Trim
                mNumero = sx_GetString("CODMATR").Trim
            End If
            sx_Close()
            If mCodArt = "" Then
                GetNextRegistrationCode = SessionState.AppState.ClientNote & "1"
            End If

            If Trim(pCodArt) = Trim(mCodArt) Then
                ' The trailing digits are incremented keeping the prefix and the width, so "00123"
                ' becomes "00124". Without trailing digits, Val and Str give a number with a leading space.
                Dim mDigits As Match = Regex.Match(mNumero, "[0-9]+$")
                If mDigits.Success Then
                    GetNextRegistrationCode = mNumero.Substring(0, mDigits.Index) & (Long.Parse(mDigits.Value) + 1).ToString(New String("0"c, mDigits.Length))
                Else
                    GetNextRegistrationCode = Str(Val(mNumero) + 1)
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Uses single quotes, or double quotes if the value holds a single quote, or brackets if it
    ''' holds both. For example, O'Neil becomes "O'Neil".
    ''' </summary>
    Private Function FilterLiteral(pValue As String) As String
        If Not pValue.Contains("'") Then Return "'" & pValue & "'"
        If Not pValue.Contains("""") Then Return """" & pValue & """"
        Return "[" & pValue & "]"
    End Function

    ''' <summary>
    ''' Pads or cuts the code to 13 characters before handing it to the price list form, and does
    ''' the same to the code it returns.
    ''' </summary>
    Private Sub SelectArticle()
        Dim mReturn As String
        Dim mCodArt As String
        mCodArt = Trim(txtCodArticolo.Text)
        Dim fForm As New App.PriceLists.PriceListForm()
        With fForm
            SessionState.AppState.CurrentCode = Mid(Trim(mCodArt) + Space(13), 1, 13)
            .AccountCode = SessionState.AppState.CurrentCode
            ' "xxx" is a sentinel. The selection dialog opens only when UpdateGroupFilter leaves
            ' Description2 unchanged.
            .Description2 = "xxx"
            .AllSelected = False
            fForm.UpdateGroupFilter()
            If .Description2 = "xxx" Then
                .AccountCode = mCodArt
                .ShowDialog()
            End If
            txtCodArticolo.Text = Mid(Trim(.AccountCode) + Space(13), 1, 13)
            txtDeskArticolo.Text = .Description2
            mReturn = CStr(.ResultCode)
        End With
        fForm.Close()
    End Sub
	
	''' <summary>
	''' Every validation proposes the serial again, which overwrites any serial the user typed.
	''' </summary>
	Private Sub txtCodArticolo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodArticolo.Validating
        If Me.Visible And mbCancelShow = False Then
            SelectArticle()
            txtCodMatricola.Text = GetNextRegistrationCode(txtCodArticolo.Text)
        End If
	End Sub
	
	''' <summary>
	''' This handler only warns. e.Cancel is never set, so focus leaves the field anyway.
	''' </summary>
	Private Sub txtCodMatricola_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodMatricola.Validating
        If Me.Visible = True Then
            If Trim(txtCodMatricola.Text) <> "" Then
                If Len(txtCodMatricola.Text) < 8 Then
                    MsgBox("Codice Matricola non congruente", MsgBoxStyle.Critical, SessionState.AppState.CompanyName)
                End If
                If Mid(Trim(txtCodMatricola.Text) & Space(1), 1, 1) = "*" Then
                    MsgBox("Codice Pallet Non Valido!" & vbCrLf & "Carattere '*' Non Ammesso", MsgBoxStyle.Critical, SessionState.AppState.CompanyName)
                End If
            End If
        End If
	End Sub
	
	''' <summary>
	''' A count of zero or less becomes 1. A count above 100 needs confirmation, and answering No
	''' resets it to 1.
	''' </summary>
	Private Sub txtNumColli_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNumColli.Validating
        If Me.Visible = True Then
            If Val(txtNumColli.Text) <= 0 Then
                txtNumColli.Text = "1"
            End If
            If Val(txtNumColli.Text) > 100 Then
                If MsgBox("Sei sicuro di voler creare numero " & txtNumColli.Text, MsgBoxStyle.Question + MsgBoxStyle.YesNo, SessionState.AppState.CompanyName) = MsgBoxResult.No Then
                    txtNumColli.Text = "1"
                End If
            End If
        End If
    End Sub
	
	''' <summary>
	''' Blank input is cleared. Other input is reformatted with the "99-99-9999" mask.
	''' </summary>
	Private Sub txtScadenza_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtScadenza.Validating
        Dim mGiorno As String
        If Me.Visible = True Then
            Dim formatter As New DateFormatter
            mGiorno = Trim(txtScadenza.Text)
            If mGiorno <> "" Then
                txtScadenza.Text = formatter.Format(mGiorno, "99-99-9999")
            Else
                txtScadenza.Text = ""
            End If
        End If
	End Sub
	
	
	Private Sub Form_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        txtCodArticolo.Text = _initialCode
        txtCodMatricola.Text = GetNextRegistrationCode(_initialCode)
        txtUM.Text = _initialUnit
        txtCodArticolo.Focus()
	End Sub
	
	''' <summary>
	''' Each activation puts the focus back on the article field, so leaving that field again runs
	''' its Validating lookup.
	''' </summary>
	Private Sub Form_Activated(sender As System.Object, e As System.EventArgs) Handles Me.Activated

        txtCodArticolo.Focus()
        
	End Sub
	
	''' <summary>
	''' Escape hides the form instead of closing it. The flag stops the article lookup from running
	''' while the form goes away.
	''' </summary>
	Private Sub Form_KeyPress(sender As System.Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
		If (e.KeyChar = Chr(27)) Then
			mbCancelShow = True
			e.Handled = True
            Me.Visible = False
		End If
	End Sub
	
	Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        txtDataCreazione.Text = SessionState.AppState.CurrentDateTimeText
        ' Quantity and unit count both start at 1, which is the lowest count the unit-count
        ' validation allows.
        txtQta.Text = "1"
        txtNumColli.Text = "1"
        txtScadenza.Text = SessionState.AppState.CurrencySymbol
    End Sub
End Class
End Namespace
