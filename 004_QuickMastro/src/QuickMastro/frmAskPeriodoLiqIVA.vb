' Period choice of DeclarationForm (TrimesterForms): written from its one caller (DeclarationForm.10).
' pubSEL_MESE / pubSEL_TRIMESTRE hold one "1"/"0" per month (12) / quarter tab (5), as DeclarationForm.2 reads
' them; pubLoadXML is a saved declaration file to load instead ("" = none); pubExit 0 = confirmed.
Namespace QuickMastro
Friend Class frmAskPeriodoLiqIVA
    Inherits System.Windows.Forms.Form
    Public WithEvents RB_Mensile As New RadioButton, RB_Trim As New RadioButton
    Public chkMonth01, chkMonth02, chkMonth03, chkMonth04, chkMonth05, chkMonth06, chkMonth07, chkMonth08,
        chkMonth09, chkMonth10, chkMonth11, chkMonth12, chkTrim1, chkTrim2, chkTrim3, chkTrim4, chkTrim5 As CheckBox
    ''' <summary>
    ''' pubExit starts at 1 and only Confirm sets 0, so closing through the title bar leaves the
    ''' dialog reported as abandoned.
    ''' </summary>
    Public pubExit As Integer = 1, pubSEL_MESE As String = "", pubSEL_TRIMESTRE As String = "", pubLoadXML As String = ""
    ''' <summary>
    ''' The arrays keep the boxes in order, so array index is string position: months 03 and 04
    ''' checked in monthly mode give "001100000000".
    ''' </summary>
    Private ReadOnly _months() As CheckBox, _quarters() As CheckBox
    Private WithEvents btnOk As New Button, btnLoad As New Button, btnCancel As New Button

    Public Sub New()
        Dim m(11) As CheckBox, q(4) As CheckBox
        For i As Integer = 0 To 11
            ' i Mod 6 picks the column and i \ 6 the row, giving two rows of six; month 07 (i = 6)
            ' sits at Left 10, Top 65.
            m(i) = New CheckBox With {.Text = (i + 1).ToString("00"), .Left = 10 + (i Mod 6) * 55, .Top = 40 + (i \ 6) * 25, .Width = 50}
        Next
        For i As Integer = 0 To 4
            q(i) = New CheckBox With {.Text = "T" & (i + 1), .Left = 10 + i * 55, .Top = 120, .Width = 50}
        Next
        _months = m : _quarters = q
        ' The public names are the same box objects held in the arrays, so a caller ticking
        ' chkMonth05 changes what Flags reads.
        chkMonth01 = m(0) : chkMonth02 = m(1) : chkMonth03 = m(2) : chkMonth04 = m(3) : chkMonth05 = m(4) : chkMonth06 = m(5)
        chkMonth07 = m(6) : chkMonth08 = m(7) : chkMonth09 = m(8) : chkMonth10 = m(9) : chkMonth11 = m(10) : chkMonth12 = m(11)
        chkTrim1 = q(0) : chkTrim2 = q(1) : chkTrim3 = q(2) : chkTrim4 = q(3) : chkTrim5 = q(4)
        RB_Mensile.SetBounds(10, 10, 120, 22) : RB_Mensile.Text = "M"
        RB_Trim.SetBounds(140, 10, 120, 22) : RB_Trim.Text = "T"
        btnOk.SetBounds(10, 160, 100, 25) : btnOk.Text = "OK"
        btnLoad.SetBounds(115, 160, 100, 25) : btnLoad.Text = "XML..."
        btnCancel.SetBounds(220, 160, 100, 25) : btnCancel.Text = "X"
        Controls.AddRange(New Control() {RB_Mensile, RB_Trim, btnOk, btnLoad, btnCancel})
        Controls.AddRange(m) : Controls.AddRange(q)
        ClientSize = New Size(345, 195)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
    End Sub

    ' Month boxes count only in monthly mode, quarter boxes only in quarterly mode.
    Private Function Flags(ByVal boxes() As CheckBox, ByVal active As Boolean) As String
        Dim s As String = ""
        For Each b As CheckBox In boxes
            s &= If(active AndAlso b.Checked, "1", "0")
        Next
        Return s
    End Function

    Private Sub Confirm(ByVal sender As Object, ByVal e As EventArgs) Handles btnOk.Click
        ' If neither radio button is checked, both strings come back all zeros while pubExit still
        ' becomes 0.
        pubSEL_MESE = Flags(_months, RB_Mensile.Checked)
        pubSEL_TRIMESTRE = Flags(_quarters, RB_Trim.Checked)
        pubExit = 0
        Close()
    End Sub

    Private Sub LoadSaved(ByVal sender As Object, ByVal e As EventArgs) Handles btnLoad.Click
        Using d As New OpenFileDialog With {.Filter = "XML|*.xml|*|*.*"}
            ' Cancelling the file dialog leaves the form open and nothing set; a chosen file also
            ' confirms, so the flag strings are filled from the current boxes as well.
            If d.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            pubLoadXML = d.FileName
        End Using
        Confirm(sender, e)
    End Sub

    Private Sub CancelChoice(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        ' Setting 1 again matters when the same instance was confirmed earlier and is shown again.
        pubExit = 1
        Close()
    End Sub
End Class
End Namespace
