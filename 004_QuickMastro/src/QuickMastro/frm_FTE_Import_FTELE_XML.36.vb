' Part of the import form that routes click events from a set of selection controls to
' PickAccountCode, with each handler passing the fixed integer that appears in its own name. The
' handlers keep no state and do no other work, so whatever a selection does happens in
' PickAccountCode and depends only on that integer.
Namespace QuickMastro
Partial Class frm_FTE_Import_FTELE_XML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' None of these handlers has a Handles clause, so each one runs only once it is attached to a
    ''' control's Click event with AddHandler; sender and e are ignored.
    ''' </summary>
    Private Sub OnSelection2Click(sender As Object, e As EventArgs)
        PickAccountCode(2)
    End Sub
    Private Sub OnSelection3Click(sender As Object, e As EventArgs)
        PickAccountCode(3)
    End Sub
    Private Sub OnSelection4Click(sender As Object, e As EventArgs)
        PickAccountCode(4)
    End Sub
    Private Sub OnSelection9Click(sender As Object, e As EventArgs)
        PickAccountCode(9)
    End Sub
    Private Sub OnSelection5Click(sender As Object, e As EventArgs)
        PickAccountCode(5)
    End Sub
    Private Sub OnSelection6Click(sender As Object, e As EventArgs)
        PickAccountCode(6)
    End Sub
    Private Sub OnSelection8Click(sender As Object, e As EventArgs)
        PickAccountCode(8)
    End Sub
    ''' <summary>
    ''' The codes are not a contiguous range: 90 and 71 through 74 sit among the single digits, so
    ''' each code needs its own handler passing that exact value.
    ''' </summary>
    Private Sub OnSelection90Click(sender As Object, e As EventArgs)
        PickAccountCode(90)
    End Sub
    Private Sub OnSelection71Click(sender As Object, e As EventArgs)
        PickAccountCode(71)
    End Sub
    Private Sub OnSelection72Click(sender As Object, e As EventArgs)
        PickAccountCode(72)
    End Sub
    Private Sub OnSelection73Click(sender As Object, e As EventArgs)
        PickAccountCode(73)
    End Sub
    Private Sub OnSelection74Click(sender As Object, e As EventArgs)
        PickAccountCode(74)
    End Sub
    Private Sub OnSelection10Click(sender As Object, e As EventArgs)
        PickAccountCode(10)
    End Sub
    Private Sub OnSelection11Click(sender As Object, e As EventArgs)
        PickAccountCode(11)
    End Sub
    Private Sub OnSelection12Click(sender As Object, e As EventArgs)
        PickAccountCode(12)
    End Sub
    Private Sub OnSelection13Click(sender As Object, e As EventArgs)
        PickAccountCode(13)
    End Sub
    Private Sub OnSelection14Click(sender As Object, e As EventArgs)
        PickAccountCode(14)
    End Sub
    Private Sub OnSelection15Click(sender As Object, e As EventArgs)
        PickAccountCode(15)
    End Sub
    Private Sub OnSelection16Click(sender As Object, e As EventArgs)
        PickAccountCode(16)
    End Sub
    ''' <summary>
    ''' Nothing checks that the literal passed matches the number in the method name, so it must be
    ''' kept in step by hand.
    ''' </summary>
    Private Sub OnSelection17Click(sender As Object, e As EventArgs)
        PickAccountCode(17)
    End Sub
End Class
End Namespace
