Namespace App.Panels
    Partial Class ButtonPanel
        Inherits System.Windows.Forms.Panel

        Public WithEvents Button As System.Windows.Forms.Button
    End Class
End Namespace
