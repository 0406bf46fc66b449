Namespace QuickMastro
    Partial Class LabelPrintForm
        Inherits System.Windows.Forms.Form

        Friend WithEvents ComboBox119 As ComboBox
        Friend WithEvents ComboBox120 As ComboBox
        Friend WithEvents MrTextbox37 As mrTextbox.mrTextbox
        Friend WithEvents MrTextbox38 As mrTextbox.mrTextbox
        Friend WithEvents MrTextbox39 As mrTextbox.mrTextbox
        Friend WithEvents MrTextbox40 As mrTextbox.mrTextbox
        Friend WithEvents MrTextbox41 As mrTextbox.mrTextbox
        Friend WithEvents PictureBox10 As PictureBox
        Friend WithEvents Panel11 As Panel
        Friend WithEvents ComboBox121 As ComboBox
        Friend WithEvents ComboBox122 As ComboBox
        Friend WithEvents ComboBox123 As ComboBox
        Friend WithEvents ComboBox124 As ComboBox
        Friend WithEvents ComboBox125 As ComboBox
        Friend WithEvents ComboBox126 As ComboBox
        Friend WithEvents ComboBox127 As ComboBox
        Friend WithEvents ComboBox128 As ComboBox
        Friend WithEvents ComboBox129 As ComboBox
        Friend WithEvents ComboBox130 As ComboBox
        Friend WithEvents ComboBox131 As ComboBox
        Friend WithEvents MrTextbox42 As mrTextbox.mrTextbox
        Friend WithEvents MrTextbox43 As mrTextbox.mrTextbox
        Friend WithEvents MrTextbox44 As mrTextbox.mrTextbox
        Friend WithEvents MrTextbox45 As mrTextbox.mrTextbox
        Friend WithEvents MrTextbox46 As mrTextbox.mrTextbox
        Friend WithEvents PictureBox11 As PictureBox
        Friend WithEvents Panel12 As Panel
        Friend WithEvents ComboBox132 As ComboBox
        Friend WithEvents ComboBox133 As ComboBox
        Friend WithEvents ComboBox134 As ComboBox
        Friend WithEvents ComboBox135 As ComboBox
        Friend WithEvents ComboBox136 As ComboBox
        Friend WithEvents ComboBox137 As ComboBox
        Friend WithEvents ComboBox138 As ComboBox
        Friend WithEvents ComboBox139 As ComboBox
        Friend WithEvents ComboBox140 As ComboBox
        Friend WithEvents ComboBox141 As ComboBox
        Friend WithEvents ComboBox142 As ComboBox
        Friend WithEvents MrTextbox47 As mrTextbox.mrTextbox
        Friend WithEvents MrTextbox48 As mrTextbox.mrTextbox
        Friend WithEvents MrTextbox49 As mrTextbox.mrTextbox
        Friend WithEvents MrTextbox50 As mrTextbox.mrTextbox
        Friend WithEvents MrTextbox51 As mrTextbox.mrTextbox
        Friend WithEvents PictureBox12 As PictureBox
        Friend WithEvents Panel13 As Panel
        Friend WithEvents ComboBox143 As ComboBox
        Friend WithEvents ComboBox144 As ComboBox
        Friend WithEvents ComboBox145 As ComboBox
        Friend WithEvents ComboBox146 As ComboBox
        Friend WithEvents ComboBox147 As ComboBox
        Friend WithEvents ComboBox148 As ComboBox
        Friend WithEvents ComboBox149 As ComboBox
    End Class
End Namespace
