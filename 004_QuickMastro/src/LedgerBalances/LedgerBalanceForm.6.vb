' Builds and fills the ledger balance grid FlexGridMastri and handles its toolbar, grid and status
' bar events. A refresh click lays out an 18-column grid and fills it through
' RebuildLedgerBalances, once or twice depending on a type code. The balance dictionary passed in
' is shared by both fills. A double-click on a row hands off to OpenSelectedDocument, and the copy
' button exports whatever rows the grid currently holds as tab-separated text to the clipboard.
Imports QuickMastro

Namespace LedgerBalances
Partial Friend Class LedgerBalanceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passes the form's own grid as the target with bDettaglio False, so LoadGrid fills
    ''' FlexGridMastri directly and skips its Clone steps. The balance dictionary starts empty on
    ''' every click.
    ''' </summary>
    Private Sub OnRefreshClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSintetico.Click
        Dim xSaldi As New Generic.Dictionary(Of String, strcFaSaldi)
        Dim bDettaglio As Boolean = False

        Call LoadGrid(xSaldi, FlexGridMastri, _reportCode, mskData1.Text, mskData2.Text, bDettaglio)

        ' LoadGrid hides the grid while rebuilding it, so it is sized and made visible again only
        ' after the load returns.
        FlexGridMastri.Width = Me._gridWidth
        FlexGridMastri.Height = Me._gridHeight
        FlexGridMastri.Visible = True

    End Sub
    ''' <summary>
    ''' Resets the grid layout, then picks the fills from sTipoStampa. "P" fills only the "P" kind,
    ''' ":" fills only the ":" kind, and "*P" or "S*P" fill both in that order into the same grid
    ''' and dictionary. Any other code, including the default "C", leaves an empty, formatted grid.
    ''' </summary>
    Public Sub LoadGrid(ByRef xSaldi As Generic.Dictionary(Of String, strcFaSaldi), ByRef mFlex As UC_FLEXGRID.UC_DataGridView, _
                            Optional ByVal sTipoStampa As String = "C", Optional ByVal sData1 As String = "",
                            Optional ByVal sData2 As String = "", Optional ByVal bDettaglio As Boolean = True)

        Dim nCol As Integer
        Dim sCodiceIntestazione As String

        With mFlex

            ' Kept hidden for the whole rebuild; callers are responsible for showing it again.
            .Visible = False
            .Clear()

            .RowCount = 0

            ' Column count must match the header and alignment indices 0 to 17 set below.
            .Cols = 18

            .ColWidth(0) = 55
            .ColWidth(1) = 210
            .ColWidth(2) = 55
            .ColWidth(3) = 55
            .ColWidth(4) = 280
            .ColWidth(5) = 40
            .ColWidth(6) = 100
            .ColWidth(7) = 100
            .ColWidth(8) = 100
            .ColWidth(9) = 100
            .ColWidth(10) = 150
            .ColWidth(11) = 50
            .ColWidth(12) = 30
            .ColWidth(13) = 90
            .ColWidth(14) = 85
            .ColWidth(15) = 55
            .ColWidth(16) = 95
            .ColWidth(17) = 60

            .Font = New Font(gFontGrid, 9)
            .ExtendLastCol = False

            .HeaderTextValue(0, "NUM PROG")
            .HeaderTextValue(1, "DENOMINAZIONE")
            .HeaderTextValue(2, "COD 1")
            .HeaderTextValue(3, "COD 2")
            .HeaderTextValue(4, "CAUSALE")
            .HeaderTextValue(5, "Sta")
            .HeaderTextValue(6, "TOT DOCUMENTO")
            .HeaderTextValue(7, "TOT IMPONIBILE")
            .HeaderTextValue(8, "TOT IMPOSTA")
            .HeaderTextValue(9, "PERC-PROVV")
            .HeaderTextValue(10, "RIF DOCUMENTO")
            .HeaderTextValue(11, "COD PAG")
            .HeaderTextValue(12, "CAM")
            .HeaderTextValue(13, "IMP CAMBIO")
            .HeaderTextValue(14, "CODICE")
            .HeaderTextValue(15, "QTA")
            .HeaderTextValue(16, "TOT FUORI PERIODO RILEVANTE")
            .HeaderTextValue(17, "DESCRI")


            .set_ColAlignment(6, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(7, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(8, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(9, DataGridViewContentAlignment.MiddleRight)

            .set_ColAlignment(11, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(12, DataGridViewContentAlignment.MiddleCenter)

            .set_ColAlignment(13, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(14, DataGridViewContentAlignment.MiddleRight)

            .set_ColAlignment(15, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(16, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(17, DataGridViewContentAlignment.MiddleCenter)

            .Row = -1

            .ScrollTrack = True

            .Clear()

            .ClearMergeCells(-1)

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            .ReadOnly = False
            .MultiSelect = False

            ' Combined with ReadOnly False, only code can start a cell edit; users can select rows
            ' but not type into cells.
            .EditMode = DataGridViewEditMode.EditProgrammatically

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AllowUserToOrderColumns = False

            .SetGridStyle = 7

            .ColumnHeadersDefaultCellStyle.Font = New Font(gFontGrid, 9)
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Font = New Font(gFontGrid, 9)

            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 28

        End With

        ' Reset so each fill receives only the header code of its own branch.
        sCodiceIntestazione = ""
        ' The original code is kept because the first branch overwrites sTipoStampa with "P". For
        ' "S*P", the second test still sees "S*P" and runs the ":" fill as well.
        Dim sTipoRichiesto As String = sTipoStampa
        If sTipoStampa = "P" Or sTipoStampa = "*P" Or sTipoStampa = "S*P" Then
            sTipoStampa = "P"
            sCodiceIntestazione = "F100FgFgFGFG216203100003 "

            Call RebuildLedgerBalances(xSaldi, mFlex, sData1, sData2, sCodiceIntestazione, "P")

            If bDettaglio Then

                ' Only reached when the caller asked for detail, and it copies the freshly filled
                ' mFlex into the form's grid.
                FlexGridMastri.Clone(mFlex)

                FlexGridMastri.Visible = True

            End If

        End If

        ' Tested against the saved request, not sTipoStampa, so combined codes reach this branch
        ' after the "P" fill.
        If sTipoRichiesto = ":" Or sTipoRichiesto = "*P" Or sTipoRichiesto = "S*P" Then
            sTipoStampa = ":"
            sCodiceIntestazione = "PPppppPPFGFG879241                 "

            Call RebuildLedgerBalances(xSaldi, mFlex, sData1, sData2, sCodiceIntestazione, ":")

            If bDettaglio Then

                FlexGridMastri.Clone(mFlex)

            End If

        End If

    End Sub

    Private Sub OnCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexGridMastri.CellDoubleClick
        Call OpenSelectedDocument()
    End Sub

    ''---------------------------COPY

    Private Sub OnCopyGridClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopiaTabella.Click

        Dim sText As String

        ' An empty grid gives a warning and nothing is placed on the clipboard.
        If FlexGridMastri.RowCount = 0 Then

            MsgBoxOverrides.MsgBox("Nesuna riga stampata da copiare !", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Exit Sub

        End If

        sText = ""

        ' The header line lists only visible columns, each followed by a tab, so it lines up with
        ' the cell loop below.
        For Each x As DataGridViewColumn In FlexGridMastri.Columns
            If x.Visible Then
                sText &= x.HeaderText & Chr(9)
            End If
        Next

        sText &= Chr(13) & Chr(10)

        For Each x As DataGridViewRow In FlexGridMastri.Rows
            For Each y As DataGridViewCell In x.Cells
                If y.Visible Then
                    ' A null cell still gets its tab, leaving an empty field so later values stay
                    ' under the right header; each line ends with a trailing tab before CRLF.
                    If Not y.Value Is Nothing Then
                        sText &= y.Value.ToString
                    End If
                    sText &= Chr(9)
                End If
            Next

            sText &= Chr(13) & Chr(10)

        Next

        CopyToClipboard(sText)

        MsgBoxOverrides.MsgBox("Stampa Copiata negli Appunti" & Chr(13) & Chr(13) &
            "Ora puoi incollarla nelle tue carte o in Excel", MsgBoxStyle.Information, StringTable.GetString2(1720))

    End Sub

    Private Sub CopyToClipboard(ByVal sText As String)

        Clipboard.SetText(sText)

    End Sub

    Private Sub OnStatusLabelClick(ByVal sender As Object,
                            ByVal e As System.EventArgs) Handles _StatusBar1_Panel1.Click,
                                                                 _StatusBar1_Panel2.Click,
                                                                 _StatusBar1_Panel3.Click,
                                                                 _StatusBar1_Panel4.Click,
                                                                 _StatusBar1_Panel5.Click,
                                                                 _StatusBar1_Panel6.Click,
                                                                 _StatusBar1_Panel7.Click

        Dim sCaption As ToolStripStatusLabel = DirectCast(sender, System.Windows.Forms.ToolStripStatusLabel)
        Dim sCodice As Object
        Dim xClip As Object = CreateObject("WScript.Shell")

        ' The caption is padded with three spaces before taking three characters, so short
        ' captions never make Mid run short. The result is then upper-cased and trimmed. For
        ' example, "p5 x" gives "P5".
        sCodice = UCase(Mid(sCaption.Text.Trim & Space(3), 1, 3)).Trim

        If sCodice = "NAZ" Then
            ' Opens a browser at a search page through WScript.Shell when the caption starts with
            ' NAZ.
            xClip.Run("""C:\Program Files\Internet Explorer\iexplore.exe"" http://www.google.com")
        End If

        ' A code starting with P followed by a positive number runs a web search for the code.
        ' "P5" gives Val("5") = 5 and searches for "P5", while "PA" gives Val("A") = 0 and does
        ' nothing.
        If Mid(CStr(sCodice), 1, 1) = "P" And Val(Mid(CStr(sCodice), 2, 2)) > 0 Then
            xClip.Run("""C:\Program Files\Internet Explorer\iexplore.exe"" http://www.google.com/search?q=""" &
                      Trim(CStr(sCodice)) + """")
        End If

    End Sub

    Private Structure FontInfo
        Public RecordId As Integer
        Public RowCount As Integer
        Public ColumnCount As Integer
        Public HeaderHeight As Integer
        Public RowHeight As Integer
        Public IsBold As Byte
        Public IsItalic As Byte
        Public IsUnderlined As Byte
        Public IsStrikeout As Byte
        Public IsVisible As Byte
        Public IsLocked As Byte
        Public IsHidden As Byte
        Public IsEnabled As Byte
        ''' <summary>
        ''' The title is marshalled as a fixed block of 32 chars, so the structure has a constant
        ''' size whatever text it holds.
        ''' </summary>
        <VBFixedString(32), _
       System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, _
       SizeConst:=32)> Public Title() As Char
    End Structure

    Private Sub OnCellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexGridMastri.CellContentClick

    End Sub

End Class
End Namespace
