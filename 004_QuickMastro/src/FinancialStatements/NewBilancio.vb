Namespace FinancialStatements
''' <summary>Names shared by the financial-statement screens: the title of their message boxes.</summary>
Friend Module NewBilancio
    Friend NotInheritable Class Comune
        ''' <summary>The program's name, the title the XBRL messages show.</summary>
        Public Shared ReadOnly Property Nome As String
            Get
                Return SessionState.AppState.ProductName
            End Get
        End Property
    End Class
End Module

''' <summary>
''' Pairs the statement lines of the open XBRL export screen with their XBRL codes (the code column
''' 5 its export reads): one row per line with description and code; OK writes the edited codes back
''' to that screen's grid, Cancel leaves it unchanged.
''' </summary>
Friend Class frmAbbinRiclassi
    Inherits System.Windows.Forms.Form
    Public WithEvents flexAbbina As New UC_FLEXGRID.UC_DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False}
    Public WithEvents cmdOK As New Button With {.Text = "OK", .Dock = DockStyle.Bottom}
    Private _source As UC_FLEXGRID.UC_DataGridView

    Public Sub New()
        Text = "Abbinamento riclassificazioni"
        ClientSize = New Size(640, 480)
        Controls.Add(flexAbbina)
        Controls.Add(cmdOK)
    End Sub

    Private Sub OnLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim owner As XbrlExportForm = Application.OpenForms.OfType(Of XbrlExportForm)().FirstOrDefault()
        flexAbbina.ColumnCount = 2
        flexAbbina.RowCount = 0
        If owner Is Nothing Then Exit Sub
        _source = owner.FlexPrint
        flexAbbina.RowCount = _source.RowCount
        For r As Integer = 0 To _source.RowCount - 1
            flexAbbina.TextMatrix(r, 0) = _source.TextMatrix(r, 0)
            flexAbbina.TextMatrix(r, 1) = If(_source.ColumnCount > 5, _source.TextMatrix(r, 5), "")
        Next
        flexAbbina.Columns(0).ReadOnly = True
    End Sub

    Private Sub OnOk(sender As Object, e As EventArgs) Handles cmdOK.Click
        If _source IsNot Nothing AndAlso _source.ColumnCount > 5 Then
            For r As Integer = 0 To Math.Min(_source.RowCount, flexAbbina.RowCount) - 1
                _source.TextMatrix(r, 5) = Trim(flexAbbina.TextMatrix(r, 1))
            Next
        End If
        Close()
    End Sub
End Class
End Namespace
