' Fills the group combo box with distinct names read through the sx_ cursor routines, then closes
' everything if the grid has no rows, or else scrolls the grid to its current row and focuses it.
Imports Apollo.ApolloAPI

Namespace App.PriceLists
Partial Friend Class PriceListForm
    Inherits System.Windows.Forms.Form

    Private Sub OnFormLoad(sender As Object, e As System.EventArgs) Handles MyBase.Load

        LoadGroups()
        If FlexConti.RowCount <= 0 Then
            Call sx_CloseAll()
        Else

            If FlexConti.Visible And FlexConti.CurrentCell IsNot Nothing Then
                FlexConti.ShowCell(FlexConti.CurrentCell.RowIndex, 5)
                FlexConti.Focus()
            End If
        End If

    End Sub

    Private Sub LoadGroups()
        Dim groupName As String = ""
        Dim lastGroup As String = ""


        cmbGruppo.Items.Clear()
        ' An empty first entry is added because groupName starts empty.
        cmbGruppo.Items.Add(groupName)
        Call Global.Data.BatchRunner.OpenReportExtraColumnAOTable("", True)

        sx_GoTop()

        Do While sx_Eof() = 0
            groupName = sx_GetString(Global.Resources2.StringTable.GetString2(46262))

            ' Only consecutive repeats are skipped, so the rows must arrive with equal names
            ' together: A, A, B, A yields A, B, A.
            If groupName <> lastGroup Then
                cmbGruppo.Items.Add(groupName)
                lastGroup = groupName
            End If

            sx_Skip(1)
        Loop

        Call sx_Close()
    End Sub
End Class
End Namespace
