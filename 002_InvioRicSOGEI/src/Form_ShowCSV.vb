Public Class Form_ShowCSV

    ''' <summary>
    ''' Full path of the CSV. It must be set before Show, because Load reads this file and Closing
    ''' deletes it.
    ''' </summary>
    Public pubNomeFileCSV As String

    Private Sub BtnExit_Click(sender As Object, e As EventArgs) Handles BtnExit.Click
        Me.Close()
    End Sub

    Private Sub Form_ShowCSV_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Runs on every close, both from BtnExit and from the title bar. After this the file is
        ' gone unless another program still holds it open, so anything else using it must finish first.
        Try
            FileSystem.Kill(pubNomeFileCSV)
        Catch ex As System.IO.IOException
            ' The file is still in use elsewhere; the form closes anyway.
        End Try
    End Sub

    Private Sub Form_ShowCSV_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Text = "FILE CSV ERRORI: " & pubNomeFileCSV

        With Me.DGWResult

            .ColumnCount = 30
            .RowCount = 1

            .RowHeadersVisible = False

            .Columns(0).Width = 80
            .Columns(1).Width = 600

            .ColumnHeadersVisible = False 'tolgo da vista la riga dei titoli delle colonne

            For cnt As Integer = 0 To .Columns.Count - 1
                .Columns(cnt).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            Next
            Dim lineaRigaCSV As String
            Dim righeCSV As String() = System.IO.File.ReadAllLines(pubNomeFileCSV)
            For Each lineaRigaCSV In righeCSV
                ' Each line becomes one grid row, with one cell per semicolon-separated field.
                .Rows.Add(lineaRigaCSV.Split(";"c))
            Next

        End With

    End Sub

    Private Sub BtnCopy_Click(sender As Object, e As EventArgs) Handles BtnCopy.Click

        Dim files(0 To 0) As String
        files(0) = pubNomeFileCSV
        Dim dropFileData As New DataObject(DataFormats.FileDrop, files)
        ' Opens the file with the program Windows associates with its extension.
        Try
            System.Diagnostics.Process.Start(pubNomeFileCSV)
        Catch ex As System.ComponentModel.Win32Exception
            MessageBox.Show(ex.Message & vbCr & vbCr & pubNomeFileCSV)
        End Try
    End Sub
End Class
