' A partial Windows Forms class that declares a block of combo boxes, mrTextbox inputs, picture
' boxes and panels as WithEvents fields. Its constructor builds the controls, applies the shared
' default theme, and then sizes and places the window from the main menu form's screen bounds.
Imports System.IO.Compression
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Xml.Serialization
Imports GemBox.Spreadsheet
Namespace QuickMastro
Partial Public Class LabelPrintForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declaring the fields WithEvents lets Handles clauses in the partial class bind to their
    ''' events. They come in repeating groups of combo boxes, five mrTextbox inputs and a
    ''' PictureBox, with a Panel between groups.
    ''' </summary>
    Friend WithEvents ComboBox150 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox151 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox152 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox153 As System.Windows.Forms.ComboBox
    Friend WithEvents MrTextbox52 As mrTextbox.mrTextbox
    Friend WithEvents MrTextbox53 As mrTextbox.mrTextbox
    Friend WithEvents MrTextbox54 As mrTextbox.mrTextbox
    Friend WithEvents MrTextbox55 As mrTextbox.mrTextbox
    Friend WithEvents MrTextbox56 As mrTextbox.mrTextbox
    Friend WithEvents PictureBox13 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents ComboBox154 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox155 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox156 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox157 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox158 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox159 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox160 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox161 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox162 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox163 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox164 As System.Windows.Forms.ComboBox
    Friend WithEvents MrTextbox57 As mrTextbox.mrTextbox
    Friend WithEvents MrTextbox58 As mrTextbox.mrTextbox
    Friend WithEvents MrTextbox59 As mrTextbox.mrTextbox
    Friend WithEvents MrTextbox60 As mrTextbox.mrTextbox
    Friend WithEvents MrTextbox61 As mrTextbox.mrTextbox
    Friend WithEvents PictureBox14 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents ComboBox165 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox166 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox167 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox168 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox169 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox170 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox171 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox172 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox173 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox174 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox175 As System.Windows.Forms.ComboBox
    Friend WithEvents MrTextbox62 As mrTextbox.mrTextbox
    Friend WithEvents MrTextbox63 As mrTextbox.mrTextbox
    Friend WithEvents MrTextbox64 As mrTextbox.mrTextbox
    Friend WithEvents MrTextbox65 As mrTextbox.mrTextbox
    Friend WithEvents MrTextbox66 As mrTextbox.mrTextbox
    Friend WithEvents PictureBox15 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' InitializeComponent must run first so that every control exists before the theme is applied.
    ''' Sizing runs last, so the window's final size and position are set after the theme call.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

        Call ControlTheming.AppUtilities.ApplyDefaultTheme(Me, Nothing, Nothing)

        FitToMainScreen()

    End Sub

    ''' <summary>
    ''' Height is the screen height minus 60, width is the screen width capped at 1250, and the top
    ''' edge matches the screen's top. For example, a 1920x1080 screen with Top 0 gives height 1020,
    ''' width 1250 and top 0.
    ''' </summary>
    Private Sub FitToMainScreen()
        Me.Height = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
        Me.Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width
        Me.Top = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Top

        If Me.Width > 1250 Then
            Me.Width = 1250
        End If

        Dim windowBounds As System.Drawing.Rectangle
        ' PositionForm runs after the size is set, so it works with the final width and height.
        windowBounds = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

    ''' <summary>
    ''' The handler matches the standard EventHandler signature, so AddHandler can attach it to any
    ''' control's event. It closes the form whatever the sender is.
    ''' </summary>
    Private Sub OnCloseRequested(sender As Object, e As EventArgs)
        Me.Close()
    End Sub
End Class
End Namespace
