Namespace PeriodSelection2
''' <summary>
''' The VAT period chooser of the VAT payments job (VA box), missing from the first commit and
''' written from its caller (the old launcher's OnPaymentsClick): it lists the periods of the year
''' YearSuffix - months, or quarters when AppState.VatPeriodicity is "B" - and returns the chosen
''' one as SelectedLabel, SelectedStart and SelectedEnd (dd/MM/yyyy). ResultCode 3 means exit.
''' </summary>
Friend Class PeriodForm
    Inherits Form

    Public YearSuffix As String = ""
    Public ResultCode As Short = 3
    Public SelectedStart As String = ""
    Public SelectedEnd As String = ""
    Public SelectedLabel As String = ""

    Private Shared ReadOnly MonthNames() As String = {"GENNAIO", "FEBBRAIO", "MARZO", "APRILE", "MAGGIO", "GIUGNO", "LUGLIO", "AGOSTO", "SETTEMBRE", "OTTOBRE", "NOVEMBRE", "DICEMBRE"}
    Friend ReadOnly cmbPeriodo As New ComboBox With {.Left = 12, .Top = 12, .Width = 220, .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend ReadOnly cmdOK As New Button With {.Text = "OK", .Left = 76, .Top = 48, .Width = 75}
    Friend ReadOnly cmdExit As New Button With {.Text = "Esci", .Left = 157, .Top = 48, .Width = 75}

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(244, 84)
        Controls.AddRange(New Control() {cmbPeriodo, cmdOK, cmdExit})
        AcceptButton = cmdOK
        CancelButton = cmdExit
        AddHandler cmdOK.Click, AddressOf OnOK
        AddHandler cmdExit.Click, Sub() Hide()
    End Sub

    ''' <summary>Months per period: 3 for quarterly VAT, else 1.</summary>
    Private ReadOnly Property Span As Integer
        Get
            Return If(CStr(SessionState.AppState.VatPeriodicity) = "B", 3, 1)
        End Get
    End Property

    Protected Overrides Sub OnLoad(e As EventArgs)
        Text = "Periodo IVA " & YearSuffix
        For m As Integer = Span To 12 Step Span
            cmbPeriodo.Items.Add(MonthNames(m - 1))
        Next
        cmbPeriodo.SelectedIndex = 0
        MyBase.OnLoad(e)
    End Sub

    Private Sub OnOK(sender As Object, e As EventArgs)
        Dim lastMonth As Integer = (cmbPeriodo.SelectedIndex + 1) * Span
        Dim year As Integer = CInt(Val(YearSuffix))
        SelectedLabel = cmbPeriodo.Text
        SelectedStart = New Date(year, lastMonth - Span + 1, 1).ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
        SelectedEnd = New Date(year, lastMonth, Date.DaysInMonth(year, lastMonth)).ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
        ResultCode = 0
        Hide()
    End Sub
End Class
End Namespace
