' Edits twenty text lines stored across records 3 and 4 of a table opened through BatchRunner and
' the Apollo API, and can reset them from a second file. CaricaMaschera fills the boxes from
' fields maschera_fast_riga1 to maschera_fast_riga10 of record 3, then from the same ten fields of
' record 4. cmdApplica_Click writes the boxes back in that same layout, appending blank records
' first so that records 3 and 4 exist. cmdDefault_Click copies both records from another file into
' the boxes, then saves them through cmdApplica_Click and reloads through CaricaMaschera. Each
' load or save ends with a close call, so the next one opens the data again.
Option Strict Off
Option Explicit On

Namespace RecordForms
Friend Class RecordEditorForm
	Inherits System.Windows.Forms.Form
	'=========================================================
	' DATI RECORD MODIFICA e NUOVO RECORD
	'=========================================================
	Dim lCallBack As String
	''' <summary>
	''' Set to True only while the Load handler runs CaricaMaschera, then set back to False.
	''' </summary>
	Dim NuovoRecord As Boolean
	Dim TitoloMaschera As String
    Public DisplayText As String
    ''' <summary>
    ''' Two identical count checks can add up to two blank records: a table with one record gets two
    ''' appends, one with two gets one, and one with three or more gets none, so that record 3
    ''' exists before the cursor moves to it.
    ''' </summary>
    Private Sub cmdApplica_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdApplica.Click
        Data.BatchRunner.RunUnorderedBatch("select stampata", True)
        If Apollo.ApolloAPI.sx_RecCount() < 3 Then
            Apollo.ApolloAPI.sx_AppendBlank()
        End If
        If Apollo.ApolloAPI.sx_RecCount() < 3 Then
            Apollo.ApolloAPI.sx_AppendBlank()
        End If
        ' Record 3 holds the first ten lines, one box per field, each passed to sx_Replace as
        ' ToDefaultBytes of the box text with the same 1024 argument.
        Apollo.ApolloAPI.sx_Go(3)
        Apollo.ApolloAPI.sx_Replace("maschera_fast_riga1", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRiga1.Text))
        Apollo.ApolloAPI.sx_Replace("maschera_fast_riga2", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRiga2.Text))
        Apollo.ApolloAPI.sx_Replace("maschera_fast_riga3", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRiga3.Text))
        Apollo.ApolloAPI.sx_Replace("maschera_fast_riga4", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRiga4.Text))
        Apollo.ApolloAPI.sx_Replace("maschera_fast_riga5", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRiga5.Text))
        Apollo.ApolloAPI.sx_Replace("maschera_fast_riga6", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRiga6.Text))
        Apollo.ApolloAPI.sx_Replace("maschera_fast_riga7", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRiga7.Text))
        Apollo.ApolloAPI.sx_Replace("maschera_fast_riga8", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRiga8.Text))
        Apollo.ApolloAPI.sx_Replace("maschera_fast_riga9", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRiga9.Text))
        Apollo.ApolloAPI.sx_Replace("maschera_fast_riga10", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRiga10.Text))
        ' Commits the record 3 changes before the cursor leaves it for record 4.
        Apollo.ApolloAPI.sx_Commit()
        'if accodamento
        If Apollo.ApolloAPI.sx_RecCount() < 4 Then
            Apollo.ApolloAPI.sx_AppendBlank()
        End If
        Apollo.ApolloAPI.sx_Go(4)
        Apollo.ApolloAPI.sx_Replace("maschera_fast_riga1", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRiga11.Text))
        Apollo.ApolloAPI.sx_Replace("maschera_fast_riga2", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRiga12.Text))
        Apollo.ApolloAPI.sx_Replace("maschera_fast_riga3", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRiga13.Text))
        Apollo.ApolloAPI.sx_Replace("maschera_fast_riga4", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRiga14.Text))
        Apollo.ApolloAPI.sx_Replace("maschera_fast_riga5", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRiga15.Text))
        Apollo.ApolloAPI.sx_Replace("maschera_fast_riga6", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtLegaleRappre.Text))
        Apollo.ApolloAPI.sx_Replace("maschera_fast_riga7", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtFirma1.Text))
        Apollo.ApolloAPI.sx_Replace("maschera_fast_riga8", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtFirma2.Text))
        Apollo.ApolloAPI.sx_Replace("maschera_fast_riga9", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtFirma3.Text))
        Apollo.ApolloAPI.sx_Replace("maschera_fast_riga10", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtFirma4.Text))
        Apollo.ApolloAPI.sx_Commit()
        ' Closing every area here lets CaricaMaschera, or the next save, open the table afresh.
        Apollo.ApolloAPI.sx_CloseAll()
        QuickMastro.MsgBoxOverrides.MsgBox("Valori in Stand By.", MsgBoxStyle.Information, "Avviso")
    End Sub
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
    Private Sub cmdDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDefault.Click
        ' Runs only after a Yes answer; No leaves both the boxes and the stored records untouched.
        If QuickMastro.MsgBoxOverrides.MsgBox("Sei sicuro di voler cancellare la maschera e caricare quella Default? Questa operazione e' irreversibile!", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Avviso") = MsgBoxResult.Yes Then

            ' The path joins client code, client region and report source text with a trailing
            ' backslash; the result of TryOpenUniqueFile is kept in SecondCursor2.
            Dim wStmp As Object = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.ReportSourceText & "\"
            Data.BatchRunner.SecondCursor2 = Data.BatchRunner.TryOpenUniqueFile(CStr(wStmp), "", "~")
            ' Values are copied untrimmed here; the reload at the end of this handler trims them.
            Apollo.ApolloAPI.sx_Go(3)
            If Apollo.ApolloAPI.sx_Eof = False Then
                txtRiga1.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga1")
                txtRiga2.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga2")
                txtRiga3.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga3")
                txtRiga4.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga4")
                txtRiga5.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga5")
                txtRiga6.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga6")
                txtRiga7.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga7")
                txtRiga8.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga8")
                txtRiga9.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga9")
                txtRiga10.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga10")

                '---------------------------
                'if accodamento
                Apollo.ApolloAPI.sx_Go(4)
                If Apollo.ApolloAPI.sx_Eof = False Then
                    txtRiga11.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga1")
                    txtRiga12.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga2")
                    txtRiga13.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga3")
                    txtRiga14.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga4")
                    txtRiga15.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga5")
                    txtLegaleRappre.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga6")
                    txtFirma1.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga7")
                    txtFirma2.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga8")
                    txtFirma3.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga9")
                    txtFirma4.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga10")
                End If
            End If
            ' The source file is closed before cmdApplica_Click opens the main table and writes
            ' the copied text to records 3 and 4, showing its own notice; CaricaMaschera then
            ' reloads the boxes from what was just saved, with trailing spaces removed.
            Apollo.ApolloAPI.sx_Close()

            cmdApplica_Click(cmdApplica, New System.EventArgs())
            CaricaMaschera()
        End If
    End Sub
    ''' <summary>
    ''' The form shows the stored values as soon as it loads, so a save without edits writes the
    ''' same text back.
    ''' </summary>
    Private Sub RecordEditorForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        NuovoRecord = True

        CaricaMaschera()
        NuovoRecord = False
    End Sub
    ''' <summary>
    ''' Opens the data with an empty batch argument, unlike the save path, and fills boxes from
    ''' records 3 and 4 with trailing spaces trimmed; if record 3 is past the end no box changes,
    ''' and record 4 is read only when record 3 exists.
    ''' </summary>
    Private Sub CaricaMaschera()


        Data.BatchRunner.RunUnorderedBatch("", True)
        Apollo.ApolloAPI.sx_Go(3)
        If Apollo.ApolloAPI.sx_Eof = False Then
            txtRiga1.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga1").TrimEnd
            txtRiga2.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga2").TrimEnd
            txtRiga3.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga3").TrimEnd
            txtRiga4.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga4").TrimEnd
            txtRiga5.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga5").TrimEnd
            txtRiga6.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga6").TrimEnd
            txtRiga7.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga7").TrimEnd
            txtRiga8.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga8").TrimEnd
            txtRiga9.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga9").TrimEnd
            txtRiga10.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga10").TrimEnd
            '---------------------------
            'if accodamento
            Apollo.ApolloAPI.sx_Go(4)
            If Apollo.ApolloAPI.sx_Eof = False Then
                txtRiga11.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga1").TrimEnd
                txtRiga12.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga2").TrimEnd
                txtRiga13.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga3").TrimEnd
                txtRiga14.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga4").TrimEnd
                txtRiga15.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga5").TrimEnd
                txtLegaleRappre.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga6").TrimEnd
                txtFirma1.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga7").TrimEnd
                txtFirma2.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga8").TrimEnd
                txtFirma3.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga9").TrimEnd
                txtFirma4.Text = Apollo.ApolloAPI.sx_GetString("maschera_fast_riga10").TrimEnd
            End If
        End If

        Apollo.ApolloAPI.sx_Close()

    End Sub
    Private Sub RecordEditorForm_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Character code 27 is Escape, so this and the KeyDown handler both close the form on that
        ' key.
        If eventArgs.KeyChar = ChrW(27) Then Me.Close()
    End Sub
    Private Sub RecordEditorForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Me.Close() : Exit Sub


    End Sub
	 Public Sub New()
		MyBase.New()
        'This call is required by the Windows Form Designer.
		InitializeComponent()
        ' Must follow InitializeComponent, because StatusBarMain is created there.
        AmountTools.AppHelpers.StyleStatusBar(Me.StatusBarMain)
	End Sub
End Class
End Namespace
