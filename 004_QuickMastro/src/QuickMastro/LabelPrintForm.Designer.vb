Namespace QuickMastro
Partial Class LabelPrintForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents MrTextbox22 As mrTextbox.mrTextbox
    Friend WithEvents MrTextbox23 As mrTextbox.mrTextbox
    Friend WithEvents MrTextbox24 As mrTextbox.mrTextbox
    Friend WithEvents MrTextbox25 As mrTextbox.mrTextbox
    Friend WithEvents MrTextbox26 As mrTextbox.mrTextbox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents ComboBox88 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox89 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox90 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox91 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox92 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox93 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox94 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox95 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox96 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox97 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox98 As System.Windows.Forms.ComboBox
    Friend WithEvents MrTextbox27 As mrTextbox.mrTextbox
    Friend WithEvents MrTextbox28 As mrTextbox.mrTextbox
    Friend WithEvents MrTextbox29 As mrTextbox.mrTextbox
    Friend WithEvents MrTextbox30 As mrTextbox.mrTextbox
    Friend WithEvents MrTextbox31 As mrTextbox.mrTextbox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents ComboBox99 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox100 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox101 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox102 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox103 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox104 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox105 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox106 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox107 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox108 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox109 As System.Windows.Forms.ComboBox
    Friend WithEvents MrTextbox32 As mrTextbox.mrTextbox
    Friend WithEvents MrTextbox33 As mrTextbox.mrTextbox
    Friend WithEvents MrTextbox34 As mrTextbox.mrTextbox
    Friend WithEvents MrTextbox35 As mrTextbox.mrTextbox
    Friend WithEvents MrTextbox36 As mrTextbox.mrTextbox
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents ComboBox110 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox111 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox112 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox113 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox114 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox115 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox116 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox117 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox118 As System.Windows.Forms.ComboBox
End Class
End Namespace
