Namespace QuickMastro
Partial Public Class LabelPrintForm
    ' The designer code is lost: the controls the code uses. Panel1 holds the label picture and the
    ' fields typed over it; a double click on the picture prints the label into StringaServer.
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>Image file the label is saved to and then opened.</summary>
    Private StringaServer As String = IO.Path.Combine(IO.Path.GetTempPath(), "LabelPrint.png")

    Private Sub InitializeComponent()
        Panel1 = New System.Windows.Forms.Panel With {.Dock = System.Windows.Forms.DockStyle.Fill}
        Panel2 = New System.Windows.Forms.Panel With {.Dock = System.Windows.Forms.DockStyle.Bottom, .Height = 40}
        PictureBox1 = New System.Windows.Forms.PictureBox With {.Size = New System.Drawing.Size(800, 500), .Image = New System.Drawing.Bitmap(800, 500)}
        Panel1.Controls.Add(PictureBox1)
        Controls.Add(Panel1)
        Controls.Add(Panel2)
        AddHandler PictureBox1.DoubleClick, AddressOf FLEXGRID_DblClick
    End Sub
End Class
End Namespace
