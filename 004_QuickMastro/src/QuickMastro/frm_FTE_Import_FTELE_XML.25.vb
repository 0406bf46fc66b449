' Builds the message list grid on the import form, but only when called with an empty filter. It
' clears the grid, creates 26 data columns with headers, types, widths and alignments, and hides
' three of them. It then inserts an "Importa" button column at position 1, which moves every data
' column from index 1 onward up by one. Because the grid is emptied, it also empties the shared
' invoice list and resets the tab caption count, and finally centres the progress panel over the
' grid.
Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits System.Windows.Forms.Form


    Private Sub InitializeImportGrid(Optional filtro As String = "")
        ' Reset on every call, whatever the filter; a non-empty filter changes nothing else.
        DetailColumnLimit = -1
        If (filtro = "") Then
            ' The caption shows a count of 0 because the rows are cleared just below.
            Me.tabControlMain.TabPages(1).Text = "Lista Messaggi ( 0 )"
            BaseColumn = 0
            With DGWLista
                .SetGridStyle = 6
                DGWLista.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                ' Setting ColumnCount to 0 before 26 drops the columns of any earlier call,
                ' including the inserted button column, so repeated calls rebuild 27 columns
                ' instead of adding to them.
                .RowCount = 0
                .ColumnCount = 0
                .IsNewTable = True
                .ColumnCount = 26
                ' The grid Font set here is bold and reaches the headers, while DefaultCellStyle
                ' below gives the cells the regular weight.
                DGWLista.Font = New Font("Arial", 8!, FontStyle.Bold)
                DGWLista.DefaultCellStyle.Font = New Font("Arial", 8!, FontStyle.Regular)
                DGWLista.DefaultCellStyle.ForeColor = Color.Black
                DGWLista.AlternatingRowsDefaultCellStyle.ForeColor = Color.Black
                ' Header indices are counted before the button column is inserted, so "Dettaglio"
                ' at 1 ends up at 2 and "Attrib.Faccia" at 25 ends up at 26.
                .HeaderTextValue(0, "Scarta")
                .HeaderTextValue(1, "Dettaglio")
                .HeaderTextValue(2, "#IdOK#")
                .HeaderTextValue(3, "Data")
                .HeaderTextValue(4, "Numero")
                .HeaderTextValue(5, "Zona")
                .HeaderTextValue(6, "Causale")
                .HeaderTextValue(7, "Cod.Fisc. Mittente")
                .HeaderTextValue(8, "Codice")
                .HeaderTextValue(9, "Data Doc.")
                .HeaderTextValue(10, "Num.Doc.")
                .HeaderTextValue(11, "Num.Reg.")
                .HeaderTextValue(12, "Totale Doc.")
                .HeaderTextValue(13, "Tipo Cliente")
                .HeaderTextValue(14, "Partita IVA Intestario")
                .HeaderTextValue(15, "Ragione Sociale Intestazione")
                .HeaderTextValue(16, "Nominativo Associato")
                .HeaderTextValue(17, "#id#")
                .HeaderTextValue(18, "Regime")
                .HeaderTextValue(19, "Tipo Doc.")
                .HeaderTextValue(20, "B.Imponibile")
                .HeaderTextValue(21, "Imposta")
                .HeaderTextValue(22, "Bollo")
                .HeaderTextValue(23, "Cassa")
                .HeaderTextValue(24, "Ritenuta")
                .HeaderTextValue(25, "Attrib.Faccia")
                .ColumnHeadersVisible = True
                ' Column 0 holds the discard checkbox flag, and column 3 holds real DateTime
                ' values so that the "d" format set below can render them as short dates.
                .ColDataType(0) = GetType(Boolean)
                .Columns(3).ValueType = GetType(DateTime)

                ' Widths are given by the same pre-insertion indices; the button column takes its
                ' own width of 60 from DGBC.
                .ColWidth(0) = 35
                .ColWidth(1) = 60
                .ColWidth(2) = 40
                .ColWidth(3) = 70
                .ColWidth(4) = 70
                .ColWidth(5) = 45
                .ColWidth(6) = 160
                .ColWidth(7) = 90
                .ColWidth(8) = 50
                .ColWidth(9) = 70
                .ColWidth(10) = 90
                .ColWidth(11) = 90
                .ColWidth(12) = 90
                .ColWidth(13) = 70
                .ColWidth(14) = 130
                .ColWidth(15) = 200
                .ColWidth(16) = 200

                .ColWidth(17) = 60
                .ColWidth(18) = 90
                .ColWidth(19) = 50
                .ColWidth(20) = 80
                .ColWidth(21) = 80
                .ColWidth(22) = 80
                .ColWidth(23) = 80
                .ColWidth(24) = 80
                .ColWidth(25) = 80

                .Columns(3).DefaultCellStyle.Format = "d"
                ' Dates, codes and type columns are centred, names and text are left-aligned, and
                ' numbers and amounts are right-aligned.
                .set_ColAlignment(0, DataGridViewContentAlignment.MiddleCenter)
                .set_ColAlignment(1, DataGridViewContentAlignment.MiddleCenter)
                .set_ColAlignment(2, DataGridViewContentAlignment.MiddleCenter)
                .set_ColAlignment(3, DataGridViewContentAlignment.MiddleCenter)
                .set_ColAlignment(4, DataGridViewContentAlignment.MiddleCenter)
                .set_ColAlignment(5, DataGridViewContentAlignment.MiddleCenter)

                .set_ColAlignment(6, DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(7, DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(8, DataGridViewContentAlignment.MiddleCenter)

                .set_ColAlignment(9, DataGridViewContentAlignment.MiddleCenter)
                .set_ColAlignment(10, DataGridViewContentAlignment.MiddleRight)
                .set_ColAlignment(11, DataGridViewContentAlignment.MiddleRight)
                .set_ColAlignment(12, DataGridViewContentAlignment.MiddleRight)
                .set_ColAlignment(13, DataGridViewContentAlignment.MiddleCenter)

                .set_ColAlignment(14, DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(15, DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(16, DataGridViewContentAlignment.MiddleLeft)

                .set_ColAlignment(17, DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(18, DataGridViewContentAlignment.MiddleLeft)

                .set_ColAlignment(19, DataGridViewContentAlignment.MiddleCenter)
                .set_ColAlignment(20, DataGridViewContentAlignment.MiddleRight)
                .set_ColAlignment(21, DataGridViewContentAlignment.MiddleRight)
                .set_ColAlignment(22, DataGridViewContentAlignment.MiddleRight)
                .set_ColAlignment(23, DataGridViewContentAlignment.MiddleRight)

                .set_ColAlignment(24, DataGridViewContentAlignment.MiddleRight)
                .set_ColAlignment(25, DataGridViewContentAlignment.MiddleRight)


                Dim i As Integer
                ' Every column is shown first, so hidden flags left by an earlier call are cleared
                ' before hiding only the three internal columns.
                For i = 0 To .ColumnCount - 1
                    .ColHidden(i) = False
                Next i
                ' After the insertion these hidden columns sit at 3, 17 and 18, so any code that
                ' reads them by index must use the shifted positions.
                .ColHidden(2) = True
                .ColHidden(16) = True
                .ColHidden(17) = True
                'il bottone è nella 1
                Dim DGBC As New System.Windows.Forms.DataGridViewButtonColumn()
                With DGBC
                    .Width = 60
                    .HeaderText = "Gestione"
                    .Text = "Importa"
                    .Name = "Importa"
                    .UseColumnTextForButtonValue = True
                End With
                _buttonColumnIndex = DGWLista.ColumnCount - 1
                ' Inserting at 1 keeps "Scarta" at 0 and moves columns 1 to 25 up to 2 to 26,
                ' giving 27 columns in total.
                DGWLista.Columns.Insert(1, DGBC)
                ' The value that is kept is 1, the slot the button column now occupies.
                _buttonColumnIndex = 1
                ' BaseColumn, set to 0 above, becomes 1 to match the single column inserted among
                ' the data columns.
                BaseColumn += 1

                With DGWLista
                    ' With EditProgrammatically, cells enter edit mode only when code starts it,
                    ' not when the user types or clicks.
                    .EditMode = DataGridViewEditMode.EditProgrammatically
                    .AllowUserToResizeColumns = True
                    .AllowUserToResizeRows = True
                End With

                ' The loaded invoices are emptied together with the grid rows, so the grid and the
                ' invoice collection start out empty at the same time.
                FiscalDocuments.InvoiceLoader.Invoices.Clear()
            End With
            ' Example: grid Top 40, Height 400, panel Height 100 gives 40 + 300 / 2 = 190; grid
            ' Width 800, panel Width 200 gives Left 300.
            Me.PanelProgressBar.Top = Me.DGWLista.Top + CInt((Me.DGWLista.Height - PanelProgressBar.Height) / 2)
            Me.PanelProgressBar.Left = CInt((Me.DGWLista.Width - PanelProgressBar.Width) / 2)
        End If
    End Sub


End Class
End Namespace
