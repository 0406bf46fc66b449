' A partial form that resets its report options to defaults and fills the register combo box,
' choosing its entries by the first three characters of ModuleCode.
Namespace BalanceReports3
Partial Friend Class BalanceReportForm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read only by LoadRegistryItems, so set it before that call; VB treats Nothing as equal to
    ''' "", so an unset field takes the full-list branch.
    ''' </summary>
    Public ModuleCode As String

    Public Sub LoadRegistryItems()
        ' Defaults are reapplied on every call, overwriting any earlier user choice.
        chkMostraSoloSaldate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFTConvertiteInEsig.CheckState = System.Windows.Forms.CheckState.Checked
        OptDataReg.Checked = True


        ' Clearing first keeps repeated calls from duplicating entries.
        cmdRegistro.Items.Clear()
        'questa parte serve se per caso sono aperti anche i dati extracontabili che lo usano
        If ModuleCode <> "" Then
            ' Padding with three spaces gives a short code such as "AB" the prefix "AB " before
            ' the comparison.
            If Mid(ModuleCode & Space(3), 1, 3) = Resources2.StringTable.GetString2(318876) Then
                cmdRegistro.Items.Add(Resources2.StringTable.GetString2(614792))
                cmdRegistro.Items.Add(Resources2.StringTable.GetString2(614834))
                cmdRegistro.Items.Add(Resources2.StringTable.GetString2(614860))
                cmdRegistro.Items.Add(Resources2.StringTable.GetString2(614886))
                cmdRegistro.Items.Add(Resources2.StringTable.GetString2(614912))

            End If

            ' A separate If, not ElseIf, so each prefix test runs on its own.
            If Mid(ModuleCode & Space(3), 1, 3) = Resources2.StringTable.GetString2(317530) Then
                cmdRegistro.Items.Add(Resources2.StringTable.GetString2(614938))
                cmdRegistro.Items.Add(Resources2.StringTable.GetString2(614982))
                cmdRegistro.Items.Add(Resources2.StringTable.GetString2(615008))
                cmdRegistro.Items.Add(Resources2.StringTable.GetString2(615034))
                cmdRegistro.Items.Add(Resources2.StringTable.GetString2(615060))

            End If

        Else
            ' With no module code, eleven entries are listed, including every resource ID the
            ' second prefix adds and four the first adds.
            cmdRegistro.Items.Add(Resources2.StringTable.GetString2(270940))
            cmdRegistro.Items.Add(Resources2.StringTable.GetString2(615086))
            cmdRegistro.Items.Add(Resources2.StringTable.GetString2(615126))
            cmdRegistro.Items.Add(Resources2.StringTable.GetString2(614982))
            cmdRegistro.Items.Add(Resources2.StringTable.GetString2(615008))
            cmdRegistro.Items.Add(Resources2.StringTable.GetString2(615034))
            cmdRegistro.Items.Add(Resources2.StringTable.GetString2(615060))
            cmdRegistro.Items.Add(Resources2.StringTable.GetString2(614834))
            cmdRegistro.Items.Add(Resources2.StringTable.GetString2(614860))
            cmdRegistro.Items.Add(Resources2.StringTable.GetString2(614886))
            cmdRegistro.Items.Add(Resources2.StringTable.GetString2(614912))
        End If
        ' Selects the first entry as the default register.
        cmdRegistro.SelectedIndex = 0

    End Sub

End Class
End Namespace
