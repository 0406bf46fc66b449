' Produces a printable label image and styles the input controls laid over it. The double-click
' handler draws PictureBox1's image with the current text of the Panel1 TextBoxes and ComboBoxes,
' saves the result to the StringaServer path and opens that file externally. StyleTextBox makes a
' control borderless or flat and sets its background, and ResetPanelColors applies it in white to
' every control in Panel1 and Panel2.
Imports System.Data.OleDb
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Imports System.Math
Imports QuickMastro.Module1
Imports Apollo.Provider

Namespace QuickMastro
Partial Public Class LabelPrintForm
    Inherits System.Windows.Forms.Form


    Private Sub FLEXGRID_DblClick(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim bmp As Bitmap = New Bitmap(PictureBox1.Width, PictureBox1.Height)

        ' Clearing the bitmap to white keeps any area the image does not cover white in the saved
        ' file.
        Using gr As Graphics = Graphics.FromImage(bmp)
            gr.Clear(Color.White)
            gr.DrawImage(PictureBox1.Image, Point.Empty)

            For Each ctrl As Control In Panel1.Controls

                If TypeOf ctrl Is TextBox Then
                    Dim myT As mrTextbox.mrTextbox = CType(ctrl, mrTextbox.mrTextbox)
                    Dim strtext As String = myT.Text
                    Using fnt As Font = New Font(myT.Font.FontFamily, 12, FontStyle.Bold)
                        Using brush As SolidBrush = New SolidBrush(Color.Black)
                            ' Maps the control's position through screen coordinates into
                            ' PictureBox1 client space, so the text lands where the control
                            ' appears over the picture.
                            Dim loc As Point = PictureBox1.PointToClient(myT.Parent.PointToScreen(myT.Location))
                            gr.DrawString(strtext, fnt, brush, loc)
                        End Using
                    End Using

                End If
                If TypeOf ctrl Is ComboBox Then
                    Dim myT As ComboBox = CType(ctrl, ComboBox)
                    Dim strtext As String = myT.Text
                    Using fnt As Font = New Font(myT.Font.FontFamily, 12, FontStyle.Bold)
                        Using brush As SolidBrush = New SolidBrush(Color.Black)
                            Dim loc As Point = PictureBox1.PointToClient(myT.Parent.PointToScreen(myT.Location))
                            ' Combo text is shifted 6 pixels right and 4 down, so a combo at
                            ' (100,50) is drawn from (106,54).
                            loc.Y += 4
                            loc.X += 6
                            gr.DrawString(strtext, fnt, brush, loc)
                        End Using
                    End Using

                End If

            Next
        End Using

        ' The file must be saved here because OpenFileExternally receives this same path.
        bmp.Save(StringaServer)
        bmp.Dispose()

        Global.AmountTools.AppHelpers.OpenFileExternally(StringaServer, "link:strGIsBan|lnkGib_Stampa_PVS_903")
    End Sub


    Private Sub StyleTextBox(ByVal c As Control, ByVal clr As Color)

        If TypeOf (c) Is mrTextbox.mrTextbox Then
            Dim txtNewStyle As mrTextbox.mrTextbox = CType(c, mrTextbox.mrTextbox)
            txtNewStyle.BorderStyle = BorderStyle.None
            txtNewStyle.BackColor = clr
        End If
        ' This is a separate If, not an ElseIf, so a control that passes both type tests gets the
        ' same style applied twice.
        If TypeOf (c) Is TextBox Then
            Dim txtNewStyle As TextBox = CType(c, TextBox)
            txtNewStyle.BorderStyle = BorderStyle.None
            txtNewStyle.BackColor = clr
        ElseIf TypeOf (c) Is ComboBox Then
            Dim txtNewStyle As ComboBox = CType(c, ComboBox)
            txtNewStyle.FlatStyle = FlatStyle.Flat
            txtNewStyle.BackColor = clr

        End If

    End Sub
    Private Sub ResetPanelColors(ByVal sender As Object, ByVal e As System.EventArgs)

        For Each c As Control In Panel1.Controls
            StyleTextBox(c, Color.White)
        Next

        For Each c As Control In Panel2.Controls
            StyleTextBox(c, Color.White)
        Next
    End Sub




End Class


End Namespace
