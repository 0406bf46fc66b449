Imports System.Reflection

Namespace AccountingTools
Partial Friend Class BankDetailsForm
    ' The help button its handler binds to (declared with the lost designer).
    Public WithEvents cmdHelp As System.Windows.Forms.Button

    ''' <summary>
    ''' The designer layout is lost: the declared controls are built and placed by FormLayoutBuilder,
    ''' then each VB6 control array gets the controls named after it (_name_N) in index order, which
    ''' also wires the handlers bound to the array.
    ''' </summary>
    Private Sub InitializeComponent()
        _components = New System.ComponentModel.Container()
        Invoicing8.FormLayoutBuilder.Build(Me)
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        For Each p As PropertyInfo In GetType(BankDetailsForm).GetProperties(flags)
            Dim t As Type = p.PropertyType.BaseType
            If t Is Nothing OrElse Not t.IsGenericType OrElse t.GetGenericTypeDefinition() IsNot GetType(Microsoft.VisualBasic.Compatibility.VB6.ControlArray(Of )) Then Continue For
            Dim arr As Object = Activator.CreateInstance(p.PropertyType, _components)
            For i As Short = 0 To 19
                Dim box As PropertyInfo = GetType(BankDetailsForm).GetProperty("_" & p.Name & "_" & i, flags)
                If box IsNot Nothing Then p.PropertyType.GetMethod("SetIndex").Invoke(arr, {box.GetValue(Me), i})
            Next
            p.SetValue(Me, arr)
        Next
    End Sub
End Class
End Namespace
