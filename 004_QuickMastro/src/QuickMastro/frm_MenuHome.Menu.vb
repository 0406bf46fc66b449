Namespace QuickMastro
Partial Public Class frm_MenuHome
    Inherits System.Windows.Forms.Form

    ''' <summary>Font of the agenda grid.</summary>
    Private Const constFontGridStd As String = "Tahoma"
    ''' <summary>The agenda table (DIARIO, opened by BatchRunner.WaitForTertiaryUse): the tag
    ''' ordered by the reminder key of grid column 10, and the field with the event's state.</summary>
    Private Const v_AGE As String = "NOTEDEL"
    Private Const v_AGE_Stato_Attuale As String = "VISTOTICK"

    ''' <summary>Sets the form up as a page of the main window: no frame, no control box.</summary>
    Private Sub Init()
        Me.FormBorderStyle = FormBorderStyle.None
        Me.ControlBox = False
        Me.ShowInTaskbar = False
    End Sub

    ''' <summary>The agenda is read when the page opens and again on each filter change.</summary>
    Private Sub RefreshAgenda(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load, chkChiusi.CheckedChanged, chkEventiAttivi.CheckedChanged
        LoadAgendaGrid()
    End Sub

    Private Sub OnAgendaFilterClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles cmdFiltro_Agenda.ClickButtonArea
        LoadAgendaGrid()
    End Sub

    Private Sub OnBackupClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnBackup.ClickButtonArea
        Dim f As New Global.BackupTool.BackupForm
        f.ShowDialog(Me)
    End Sub

    Private Sub OnRestoreClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnRipristinoArchivi.ClickButtonArea
        Dim f As New Global.ArchiveExtractor.MainForm
        f.ShowDialog(Me)
    End Sub

End Class

''' <summary>The program's own facts shown on the home page.</summary>
Module GlobalInstance
    ''' <summary>Date of the program file (dd/mm/yyyy).</summary>
    Public ReadOnly EXEDate As String = IO.File.GetLastWriteTime(Application.ExecutablePath).ToString("dd/MM/yyyy")
End Module
End Namespace
