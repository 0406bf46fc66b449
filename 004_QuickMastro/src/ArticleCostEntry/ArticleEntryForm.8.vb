' Sets up the article grid FlexConti: it resets the grid, sizes it to 26 columns, sets widths,
' localized headers, alignment, visibility and editing behaviour. The checkbox chkCodEAN decides
' whether the EAN column starts visible. The method loads no data, and every per-column setting
' relies on the 26-column count being set first.
Imports System.Data.SqlClient

Imports System.Drawing.Printing
Imports System.Drawing
Imports Newtonsoft.Json
Imports System.ComponentModel
Imports RestSharp
Imports Microsoft.Web.WebView2
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Tables
Imports Microsoft.VisualBasic.Compatibility.VB6

Namespace ArticleCostEntry
Partial Friend Class ArticleEntryForm
    Inherits Form

    ''' <summary>
    ''' Hides the grid before rebuilding it, so the column, font and visibility changes below are
    ''' not drawn one at a time.
    ''' </summary>
    Private Sub ConfigureFlexGrid()
        FlexConti.Visible = False
        With FlexConti
            ' Base font size: cells and the grid use 8 points, while column and row headers use
            ' one point less (7).
            Dim fsize As Integer = 8

            .SetGridStyle = 3


            ' The font family name for every font here comes from the same string table entry, so
            ' one entry changes the whole grid.
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), fsize - 1)
            .RowHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), fsize - 1)
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), fsize)
            .ColumnCount = 8 'colonne griglia
            .FixedRows = 1
            .Font = New Font(Resources2.StringTable.GetString2(26250), fsize, FontStyle.Regular)
            ' Empties the grid of content, merged cells and rows, so repeated calls rebuild the
            ' layout from scratch rather than stacking on an older one.
            .Clear()
            .ClearMergeCells(-1)
            .RowCount = 0
            ' The count set here is the one the code below relies on: widths, headers and hiding
            ' address indices 0 to 25, so this must come before them.
            .Cols = 26 'colonne del recordset
            ' Column 25 holds Boolean values, which gives the correction flag checkbox cells
            ' instead of text.
            .ColDataType(25) = GetType(Boolean) ' checkbox correzione
            .ColWidth(0) = 130 'codice articolo
            .ColWidth(1) = 450 'descrizione articolo

            .ColWidth(2) = 50 '%iva
            .ColWidth(3) = 100 '%sc1
            .ColWidth(4) = 50 '%sc2
            .ColWidth(5) = 80 'costo
            .ColWidth(6) = 90 'codice iva
            .ColWidth(7) = 190 'so_note_pd
            .ColWidth(8) = 80 'so_qtao
            .ColWidth(9) = 80 'so_qtari
            .ColWidth(10) = 80 'qtaeva
            .ColWidth(11) = 80 'qtari2
            .ColWidth(12) = 80 'qta_pren
            .ColWidth(13) = 80 'pr_un3
            .ColWidth(14) = 80 'pr_un
            .ColWidth(15) = 80 'pr_tot
            .ColWidth(16) = 120 'CodEAN
            .ColWidth(17) = 80 'SconFor
            .ColWidth(18) = 80 'TASC1
            .ColWidth(19) = 80 'TASC2
            .ColWidth(20) = 80 'TASC3
            .ColWidth(21) = 80 'TASC4
            .ColWidth(22) = 80 'TASC5
            .ColWidth(23) = 60 'sc1
            .ColWidth(24) = 60 'sc2
            .ColWidth(25) = 50 'chkCorr

            ' The grid font is set again at size 8 after the columns are laid out, so the text
            ' keeps that size whatever happened to it above.
            .Font = FontChangeSize(.Font, 8)
            .HeaderTextValue(0, Resources2.StringTable.GetString2(31266)) 'codice articolo
            .HeaderTextValue(1, Resources2.StringTable.GetString2(44858)) 'descrizione articolo
            .HeaderTextValue(2, Resources2.StringTable.GetString2(28838)) 'al%iva
            .HeaderTextValue(3, Resources2.StringTable.GetString2(28878)) 'asg1%
            .HeaderTextValue(4, Resources2.StringTable.GetString2(46672)) 'asg2%
            .HeaderTextValue(5, Resources2.StringTable.GetString2(46690)) 'costo
            .HeaderTextValue(6, Resources2.StringTable.GetString2(46710)) 'codive
            .HeaderTextValue(7, Resources2.StringTable.GetString2(46732)) 'notepd
            .HeaderTextValue(8, Resources2.StringTable.GetString2(46770)) 'q.1
            .HeaderTextValue(9, Resources2.StringTable.GetString2(46786)) 'q.2
            .HeaderTextValue(10, Resources2.StringTable.GetString2(46802)) 'q.3 versata
            .HeaderTextValue(11, Resources2.StringTable.GetString2(46818)) 'q.4 saldo
            .HeaderTextValue(12, Resources2.StringTable.GetString2(46834)) 'q.5 prenot.
            .HeaderTextValue(13, Resources2.StringTable.GetString2(46854)) 'pr.un.
            .HeaderTextValue(14, Resources2.StringTable.GetString2(46874)) 'pr.un.scont.
            .HeaderTextValue(15, Resources2.StringTable.GetString2(46894)) 'tot riga
            .HeaderTextValue(16, Resources2.StringTable.GetString2(46914)) 'Codice EAN
            .HeaderTextValue(17, Resources2.StringTable.GetString2(46932)) 'sconto forfait
            .HeaderTextValue(18, Resources2.StringTable.GetString2(46954)) 'tasc1
            .HeaderTextValue(19, Resources2.StringTable.GetString2(46974)) 'tasc2
            .HeaderTextValue(20, Resources2.StringTable.GetString2(46994)) 'tasc3
            .HeaderTextValue(21, Resources2.StringTable.GetString2(47014)) 'tasc4
            .HeaderTextValue(22, Resources2.StringTable.GetString2(47034)) 'tasc5
            .HeaderTextValue(23, Resources2.StringTable.GetString2(47056)) 'sc1
            .HeaderTextValue(24, Resources2.StringTable.GetString2(47076)) 'sc2
            .HeaderTextValue(25, Resources2.StringTable.GetString2(47096)) 'chkCorr

            ' Right-aligns the numeric columns: 3 and 4 (discounts), 8 to 15 (quantities and
            ' prices) and 17 to 22 (flat discount and TASC values).
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            For cln = 8 To 15 'colonne numeriche destra
                .ColAlignment(cln) = DataGridViewContentAlignment.MiddleRight
            Next

            For cln = 17 To 22 'colonne numeriche destra
                .ColAlignment(cln) = DataGridViewContentAlignment.MiddleRight
            Next

            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            ' With these settings the visible columns are 0 to 4, 8, 12, 17, 18 and 22 to 25. The
            ' EAN column 16 is added only by the checkbox test below.
            .ColHidden(5) = True
            .ColHidden(6) = True
            .ColHidden(7) = True
            .ColHidden(9) = True
            .ColHidden(10) = True
            .ColHidden(11) = True
            .ColHidden(13) = True
            .ColHidden(14) = True
            .ColHidden(15) = True
            .ColHidden(16) = True 'codEAN
            .ColHidden(19) = True
            .ColHidden(20) = True
            .ColHidden(21) = True
            .ColHidden(22) = False

            ' Caps typed input at 15 characters for the article code and 70 for the description.
            CType(.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 15

            CType(.Columns(1), DataGridViewTextBoxColumn).MaxInputLength = 70
            ' Runs after the hiding block, so a checked chkCodEAN overrides the hide on column 16
            ' and the EAN code stays on screen.
            If chkCodEAN.Checked Then
                .ColHidden(16) = False
            End If

            .ScrollBars = ScrollBars.Both
            .ScrollTrack = True
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            ' Typing starts editing the current cell at once, while a click selects the whole row,
            ' one row at a time.
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' Wrapping lets the 450-wide description column show long text across several lines
            ' inside the fixed 28-pixel rows.
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 28
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False

            ' Turns sorting off for every column, so header clicks cannot reorder the rows and
            ' rows stay in the order they are loaded.
            For Each c As DataGridViewColumn In .Columns
                c.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With
    End Sub


End Class
End Namespace
