' Sets up the column layout of the form's grids in one pass. FlexSource and FlexPassive get 30
' columns and FlexVariazioni and Flex_NV_Passive get 35, each with fonts, heights, header texts
' looked up in Resources2.StringTable by numeric id, alignments, data types, widths and hidden
' flags. FlexGridRiepilogo is only emptied. FlexScarti is built last because it reads FlexSource's
' column count, types, widths, hidden flags and cell text, so FlexSource's block must run before
' it. OptionDTR decides which grid FlexScarti is cloned from and which one supplies its header
' texts and alignments.
Namespace App.Forms.FiscalRepresentative
Partial Friend Class ContributorForm
    Inherits Form

    ''' <summary>
    ''' Rebuilds every grid layout from scratch on each call. Rows of FlexSource, FlexPassive,
    ''' FlexVariazioni and Flex_NV_Passive are set to zero first, so anything loaded into them
    ''' before the call does not survive it. Within each block, a later call on the same column wins
    ''' over an earlier one. Columns 26 and 7, for example, end up visible because of explicit False
    ''' calls placed after the grouped hiding calls.
    ''' </summary>
    Private Sub InitializeGrids()
        ' r and c are counters used only by the FlexScarti loops at the end of the method.
        Dim r As Integer
        Dim c As Integer

        ' Rows are dropped before Clear and before the columns are redefined. FlexVariazioni and
        ' Flex_NV_Passive do the same reset inside their own With blocks instead of here.
        FlexSource.RowCount = 0
        FlexSource.Clear()

        FlexPassive.RowCount = 0
        FlexPassive.Clear()
        With FlexSource
            ' The font family name comes from string id 167270 and is used at size 8. It applies
            ' to cells here and, in bold, to headers. The same id is used by all five grids styled
            ' in this method, including FlexScarti, so that one entry controls their font.
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(167270), 8)
            ' Header height 32 and row template height 28 are the same values in every grid block.
            ' Keep them together when changing one grid, or the grids will differ in row spacing.
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 28
            .FixedCols = 0
            ' Cols = 30 gives column indices 0 to 29, and every index used later in this block
            ' stays inside that range. FlexScarti later takes this count as its own column count.
            .Cols = 30
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(167270), 8, FontStyle.Bold)
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Header texts are fetched per column by string id. Where the same id recurs across
            ' grids, the header text is identical. Columns 5 to 8, for instance, use ids 7384,
            ' 116178, 387652 and 387678 in all four grids.
            .HeaderTextValue(0, Resources2.StringTable.GetString2(48626))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(387564))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(387578))
            .HeaderTextValue(3, Resources2.StringTable.GetString2(387600))
            .HeaderTextValue(4, Resources2.StringTable.GetString2(387626))
            .HeaderTextValue(5, Resources2.StringTable.GetString2(7384))
            .HeaderTextValue(6, Resources2.StringTable.GetString2(116178))
            .HeaderTextValue(7, Resources2.StringTable.GetString2(387652))
            .HeaderTextValue(8, Resources2.StringTable.GetString2(387678))
            .HeaderTextValue(9, Resources2.StringTable.GetString2(387702))
            .HeaderTextValue(10, Resources2.StringTable.GetString2(387740))
            .HeaderTextValue(11, Resources2.StringTable.GetString2(387766))
            .HeaderTextValue(12, Resources2.StringTable.GetString2(387786))
            .HeaderTextValue(13, Resources2.StringTable.GetString2(387826))
            .HeaderTextValue(14, Resources2.StringTable.GetString2(387874))
            .HeaderTextValue(15, Resources2.StringTable.GetString2(387908))
            .HeaderTextValue(16, Resources2.StringTable.GetString2(387946))
            .HeaderTextValue(17, Resources2.StringTable.GetString2(388000))
            .HeaderTextValue(18, Resources2.StringTable.GetString2(388020))
            .HeaderTextValue(19, Resources2.StringTable.GetString2(388044))
            .HeaderTextValue(20, Resources2.StringTable.GetString2(388070))
            .HeaderTextValue(21, Resources2.StringTable.GetString2(388094))
            .HeaderTextValue(22, Resources2.StringTable.GetString2(388118))
            ' Columns 23, 24, 25 and 28 all take id 480, and all four are hidden further down. The
            ' same id 480 is also what AddItem receives when FlexScarti rows are added at the end.
            .HeaderTextValue(23, Resources2.StringTable.GetString2(480))
            .HeaderTextValue(24, Resources2.StringTable.GetString2(480))
            .HeaderTextValue(25, Resources2.StringTable.GetString2(480))
            .HeaderTextValue(26, Resources2.StringTable.GetString2(388144))
            .HeaderTextValue(27, Resources2.StringTable.GetString2(388172))
            .HeaderTextValue(28, Resources2.StringTable.GetString2(480))
            .HeaderTextValue(29, Resources2.StringTable.GetString2(388212))
            ' Columns 8 to 10 and 14 to 16 are right-aligned in all four grids. FlexScarti later
            ' copies these alignments through each column's DefaultCellStyle.Alignment.
            .set_ColAlignment(8, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(9, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(10, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(14, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(15, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(16, DataGridViewContentAlignment.MiddleRight)
            .FixedRows = 1
            ' Columns 0 and 11 are typed Boolean and both get width 40. The DateTime columns 2 and
            ' 3 are typed near the end of the block, after the widths and hidden flags.
            .set_ColDataType(0, GetType(System.Boolean))
            .set_ColDataType(11, GetType(System.Boolean))
            ' Column 1 is hidden in all four grids configured here and is never given an explicit
            ' width in any of them. FlexScarti keeps it hidden because it copies FlexSource's
            ' hidden flags.
            .set_ColHidden(1, True)

            ' Column 5, at 320, is the widest column in every grid of this method. These
            ' FlexSource widths are the ones FlexScarti copies column by column, whichever grid
            ' OptionDTR selects for its clone.
            .set_ColWidth(0, 40)
            .set_ColWidth(2, 70)
            .set_ColWidth(3, 70)
            .set_ColWidth(4, 70)
            .set_ColWidth(5, 320)
            .set_ColWidth(6, 90)
            .set_ColWidth(7, 110)
            .set_ColWidth(8, 90)
            .set_ColWidth(9, 90)
            .set_ColWidth(10, 90)
            .set_ColWidth(11, 40)
            .set_ColWidth(12, 55)
            .set_ColWidth(13, 100)
            .set_ColWidth(14, 90)
            .set_ColWidth(15, 90)
            .set_ColWidth(16, 90)
            .set_ColWidth(17, 60)
            .set_ColWidth(18, 110)
            .set_ColWidth(19, 40)
            .set_ColWidth(20, 50)
            .set_ColWidth(21, 60)
            .set_ColWidth(22, 60)
            .set_ColWidth(23, 80)
            .set_ColWidth(24, 80)
            .set_ColWidth(25, 70)
            .set_ColWidth(26, 45)
            .set_ColWidth(27, 45)
            .set_ColWidth(28, 150)
            .set_ColWidth(29, 45)

            ' After this block FlexSource shows columns 0, 2, 3, 5 to 12, 15, 16, 19 to 22, 26, 27
            ' and 29. Columns 1, 4, 13, 14, 17, 18, 23 to 25 and 28 stay hidden. This is the
            ' visible set FlexScarti starts from before its own overrides.
            .set_ColHidden(13, True)
            .set_ColHidden(18, True)
            .set_ColHidden(23, True)
            .set_ColHidden(24, True)
            .set_ColHidden(25, True)
            .set_ColHidden(26, False)
            .set_ColHidden(28, True)
            .set_ColHidden(14, True)
            .set_ColHidden(18, True)
            ' Columns 19 to 22 and 12 are centred, while the other visible columns keep their
            ' default alignment unless set to right above.
            .set_ColAlignment(19, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(20, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(21, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(22, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(12, DataGridViewContentAlignment.MiddleCenter)
            .set_ColHidden(4, True)
            .set_ColHidden(17, True)
            .set_ColHidden(7, False)


            ' Cells enter edit mode when the user starts typing in them. The same EditMode is set
            ' on every grid in this method.
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SetGridStyle = 6
            ' DateTime is set on columns 2 and 3 only, both 70 wide. FlexScarti later copies these
            ' types through ColDataType.
            .set_ColDataType(2, GetType(DateTime))
            .set_ColDataType(3, GetType(DateTime))

            .ScrollBars = ScrollBars.Both
        End With
        ' FlexPassive mirrors FlexSource: 30 columns, the same widths, alignments, Boolean and
        ' DateTime columns and the same hidden set. Its header ids differ at columns 0 to 4, 9,
        ' 11, 13, 14, 16, 18, 27 and 29. For example, column 13 takes id 480 here but id 387826 in
        ' FlexSource.
        With FlexPassive

            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(167270), 8)
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 28
            .FixedCols = 0
            .Cols = 30
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(167270), 8, FontStyle.Bold)
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .HeaderTextValue(0, Resources2.StringTable.GetString2(388234))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(314732))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(388246))
            .HeaderTextValue(3, Resources2.StringTable.GetString2(388268))
            .HeaderTextValue(4, Resources2.StringTable.GetString2(388290))
            .HeaderTextValue(5, Resources2.StringTable.GetString2(7384))
            .HeaderTextValue(6, Resources2.StringTable.GetString2(116178))
            .HeaderTextValue(7, Resources2.StringTable.GetString2(387652))
            .HeaderTextValue(8, Resources2.StringTable.GetString2(387678))
            .HeaderTextValue(9, Resources2.StringTable.GetString2(388314))
            .HeaderTextValue(10, Resources2.StringTable.GetString2(387740))
            .HeaderTextValue(11, Resources2.StringTable.GetString2(388352))
            .HeaderTextValue(12, Resources2.StringTable.GetString2(387786))
            .HeaderTextValue(13, Resources2.StringTable.GetString2(480))
            .HeaderTextValue(14, Resources2.StringTable.GetString2(388370))
            .HeaderTextValue(15, Resources2.StringTable.GetString2(387908))
            .HeaderTextValue(16, Resources2.StringTable.GetString2(388404))
            .HeaderTextValue(17, Resources2.StringTable.GetString2(388000))
            .HeaderTextValue(18, Resources2.StringTable.GetString2(4540))
            .HeaderTextValue(19, Resources2.StringTable.GetString2(388044))
            .HeaderTextValue(20, Resources2.StringTable.GetString2(388070))
            .HeaderTextValue(21, Resources2.StringTable.GetString2(388094))
            .HeaderTextValue(22, Resources2.StringTable.GetString2(388118))
            .HeaderTextValue(23, Resources2.StringTable.GetString2(480))
            .HeaderTextValue(24, Resources2.StringTable.GetString2(480))
            .HeaderTextValue(25, Resources2.StringTable.GetString2(480))
            .HeaderTextValue(26, Resources2.StringTable.GetString2(388144))
            .HeaderTextValue(27, Resources2.StringTable.GetString2(388452))
            .HeaderTextValue(28, Resources2.StringTable.GetString2(480))
            .HeaderTextValue(29, Resources2.StringTable.GetString2(388492))

            .set_ColAlignment(8, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(9, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(10, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(14, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(15, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(16, DataGridViewContentAlignment.MiddleRight)
            .FixedRows = 1
            .set_ColDataType(0, GetType(System.Boolean))
            .set_ColDataType(11, GetType(System.Boolean))
            .set_ColHidden(1, True)

            .set_ColWidth(0, 40)
            .set_ColWidth(2, 70)
            .set_ColWidth(3, 70)
            .set_ColWidth(4, 70)
            .set_ColWidth(5, 320)
            .set_ColWidth(6, 90)
            .set_ColWidth(7, 110)
            .set_ColWidth(8, 90)
            .set_ColWidth(9, 90)
            .set_ColWidth(10, 90)
            .set_ColWidth(11, 40)
            .set_ColWidth(12, 55)
            .set_ColWidth(13, 100)
            .set_ColWidth(14, 90)
            .set_ColWidth(15, 90)
            .set_ColWidth(16, 90)
            .set_ColWidth(17, 60)
            .set_ColWidth(18, 110)
            .set_ColWidth(19, 40)
            .set_ColWidth(20, 50)
            .set_ColWidth(21, 60)
            .set_ColWidth(22, 60)
            .set_ColWidth(23, 80)
            .set_ColWidth(24, 80)
            .set_ColWidth(25, 70)
            .set_ColWidth(26, 45)
            .set_ColWidth(27, 45)
            .set_ColWidth(28, 150)
            .set_ColWidth(29, 45)

            .set_ColHidden(13, True)
            .set_ColHidden(18, True)
            .set_ColHidden(23, True)
            .set_ColHidden(24, True)
            .set_ColHidden(25, True)
            .set_ColHidden(26, False)
            .set_ColHidden(28, True)
            .set_ColHidden(18, True)
            .set_ColAlignment(19, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(20, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(21, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(22, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(12, DataGridViewContentAlignment.MiddleCenter)

            ' Column 14 is hidden here, after the alignment calls, rather than in the grouped
            ' list. Column 11 is set visible explicitly. The resulting visible set is still
            ' identical to FlexSource's.
            .set_ColHidden(14, True)
            .set_ColHidden(4, True)
            .set_ColHidden(11, False)
            .set_ColHidden(17, True)
            .set_ColHidden(7, False)
            .set_ColHidden(13, True)


            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SetGridStyle = 6
            .set_ColDataType(2, GetType(DateTime))
            .set_ColDataType(3, GetType(DateTime))

            .ScrollBars = ScrollBars.Both
        End With

        ' FlexVariazioni shares FlexPassive's header ids for most of columns 0 to 16. Its extra
        ' five columns shift the later layout, as noted at the headers for column 13 onward.
        With FlexVariazioni

            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(167270), 8)
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 28
            ' Unlike FlexSource and FlexPassive, rows are reset inside the block, after the font
            ' and heights are already set.
            .RowCount = 0
            .Clear()
            .FixedCols = 0
            ' Cols = 35 gives indices 0 to 34. Headers are assigned only up to 33, and column 34
            ' receives no header, width or type here; it is only hidden below.
            .Cols = 35
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(167270), 8, FontStyle.Bold)
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .HeaderTextValue(0, Resources2.StringTable.GetString2(388234))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(314732))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(388246))
            .HeaderTextValue(3, Resources2.StringTable.GetString2(388268))
            .HeaderTextValue(4, Resources2.StringTable.GetString2(388526))
            .HeaderTextValue(5, Resources2.StringTable.GetString2(7384))
            .HeaderTextValue(6, Resources2.StringTable.GetString2(116178))
            .HeaderTextValue(7, Resources2.StringTable.GetString2(387652))
            .HeaderTextValue(8, Resources2.StringTable.GetString2(387678))
            .HeaderTextValue(9, Resources2.StringTable.GetString2(388314))
            .HeaderTextValue(10, Resources2.StringTable.GetString2(387740))
            .HeaderTextValue(11, Resources2.StringTable.GetString2(388352))
            .HeaderTextValue(12, Resources2.StringTable.GetString2(387786))
            ' Columns 17 to 21 get their own header ids here. The ids that sit at columns 18 to 22
            ' in FlexSource (388020 to 388118) therefore move four places, to 22 to 26, and their
            ' widths 110, 40, 50, 60 and 60 move with them.
            .HeaderTextValue(13, Resources2.StringTable.GetString2(388554))
            .HeaderTextValue(14, Resources2.StringTable.GetString2(388370))
            .HeaderTextValue(15, Resources2.StringTable.GetString2(387908))
            .HeaderTextValue(16, Resources2.StringTable.GetString2(388404))
            .HeaderTextValue(17, Resources2.StringTable.GetString2(388600))
            .HeaderTextValue(18, Resources2.StringTable.GetString2(388644))
            .HeaderTextValue(19, Resources2.StringTable.GetString2(388686))
            .HeaderTextValue(20, Resources2.StringTable.GetString2(388732))
            .HeaderTextValue(21, Resources2.StringTable.GetString2(388782))
            .HeaderTextValue(22, Resources2.StringTable.GetString2(388020))
            .HeaderTextValue(23, Resources2.StringTable.GetString2(388044))
            .HeaderTextValue(24, Resources2.StringTable.GetString2(388070))
            .HeaderTextValue(25, Resources2.StringTable.GetString2(388094))
            .HeaderTextValue(26, Resources2.StringTable.GetString2(388118))
            .HeaderTextValue(27, Resources2.StringTable.GetString2(480))
            .HeaderTextValue(28, Resources2.StringTable.GetString2(480))
            .HeaderTextValue(29, Resources2.StringTable.GetString2(480))
            .HeaderTextValue(30, Resources2.StringTable.GetString2(388802))
            .HeaderTextValue(31, Resources2.StringTable.GetString2(388824))
            .HeaderTextValue(32, Resources2.StringTable.GetString2(388452))
            .HeaderTextValue(33, Resources2.StringTable.GetString2(199128))
            .set_ColAlignment(8, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(9, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(10, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(14, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(15, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(16, DataGridViewContentAlignment.MiddleRight)
            .FixedRows = 1
            ' In this grid, columns 0 and 11 are typed Boolean, as in the other grids.
            .set_ColDataType(0, GetType(System.Boolean))
            .set_ColDataType(11, GetType(System.Boolean))
            .set_ColHidden(1, True)

            .set_ColWidth(0, 40)
            .set_ColWidth(2, 70)
            .set_ColWidth(3, 70)
            .set_ColWidth(4, 70)
            .set_ColWidth(5, 320)
            .set_ColWidth(6, 90)
            .set_ColWidth(7, 110)
            .set_ColWidth(8, 90)
            .set_ColWidth(9, 90)
            .set_ColWidth(10, 90)
            .set_ColWidth(11, 40)
            .set_ColWidth(12, 55)
            .set_ColWidth(13, 100)
            .set_ColWidth(14, 90)
            .set_ColWidth(15, 90)
            .set_ColWidth(16, 90)
            ' Columns 17 to 20 are 100 wide and 21 is 70, and all five are hidden below.
            .set_ColWidth(17, 100)
            .set_ColWidth(18, 100)
            .set_ColWidth(19, 100)
            .set_ColWidth(20, 100)
            .set_ColWidth(21, 70)
            .set_ColWidth(22, 110)
            .set_ColWidth(23, 40)
            .set_ColWidth(24, 50)
            .set_ColWidth(25, 60)
            .set_ColWidth(26, 60)
            .set_ColWidth(27, 80)
            .set_ColWidth(28, 80)
            .set_ColWidth(29, 70)
            .set_ColWidth(30, 45)
            .set_ColWidth(31, 45)
            .set_ColWidth(32, 45)
            .set_ColWidth(33, 80)

            ' After this block FlexVariazioni shows columns 0, 2, 3, 5 to 12, 15, 16, 24 to 26, 30
            ' and 32. Columns 1, 4, 13, 14, 17 to 23, 27 to 29, 31, 33 and 34 are hidden, with 23
            ' and 4 hidden by the later calls near the end.
            .set_ColHidden(13, True)
            .set_ColHidden(14, True)
            .set_ColHidden(17, True)
            .set_ColHidden(18, True)
            .set_ColHidden(19, True)
            .set_ColHidden(20, True)
            .set_ColHidden(33, True)
            .set_ColHidden(21, True)
            .set_ColHidden(22, True)
            .set_ColHidden(27, True)
            .set_ColHidden(28, True)
            .set_ColHidden(29, True)
            .set_ColHidden(31, True)
            .set_ColHidden(34, True)

            ' Column 23 is first centred and then set MiddleLeft; the later call is the one that
            ' remains. Column 23 is hidden further down in this grid anyway.
            .set_ColAlignment(12, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(23, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(23, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(24, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(25, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(26, DataGridViewContentAlignment.MiddleCenter)

            .set_ColDataType(2, GetType(DateTime))
            .set_ColDataType(3, GetType(DateTime))
            ' Besides columns 2 and 3, columns 17 and 28 are typed DateTime in this grid. Both are
            ' hidden.
            .set_ColDataType(17, GetType(DateTime))
            .set_ColDataType(28, GetType(DateTime))
            .set_ColHidden(23, True)
            .set_ColHidden(4, True)
            .set_ColHidden(7, False)
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .ScrollBars = ScrollBars.Both
        End With
        ' Flex_NV_Passive uses the 35-column layout of FlexVariazioni but takes its header ids for
        ' columns 0 to 3, 9, 11, 14 and 16 from FlexSource. Column 4 has its own id, 388862, and
        ' columns 18 to 20 also have ids of their own.
        With Flex_NV_Passive


            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(167270), 8)
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 28
            .RowCount = 0
            .Clear()
            .FixedCols = 0
            .Cols = 35
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(167270), 8, FontStyle.Bold)
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .HeaderTextValue(0, Resources2.StringTable.GetString2(48626))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(387564))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(387578))
            .HeaderTextValue(3, Resources2.StringTable.GetString2(387600))
            .HeaderTextValue(4, Resources2.StringTable.GetString2(388862))

            .HeaderTextValue(5, Resources2.StringTable.GetString2(7384))
            .HeaderTextValue(6, Resources2.StringTable.GetString2(116178))
            .HeaderTextValue(7, Resources2.StringTable.GetString2(387652))
            .HeaderTextValue(8, Resources2.StringTable.GetString2(387678))
            .HeaderTextValue(9, Resources2.StringTable.GetString2(387702))
            .HeaderTextValue(10, Resources2.StringTable.GetString2(387740))
            .HeaderTextValue(11, Resources2.StringTable.GetString2(387766))
            .HeaderTextValue(12, Resources2.StringTable.GetString2(387786))
            .HeaderTextValue(13, Resources2.StringTable.GetString2(480))
            .HeaderTextValue(14, Resources2.StringTable.GetString2(387874))
            .HeaderTextValue(15, Resources2.StringTable.GetString2(387908))
            .HeaderTextValue(16, Resources2.StringTable.GetString2(387946))
            .HeaderTextValue(17, Resources2.StringTable.GetString2(388600))
            .HeaderTextValue(18, Resources2.StringTable.GetString2(388884))
            .HeaderTextValue(19, Resources2.StringTable.GetString2(388928))
            .HeaderTextValue(20, Resources2.StringTable.GetString2(388976))

            .HeaderTextValue(21, Resources2.StringTable.GetString2(388782))
            .HeaderTextValue(22, Resources2.StringTable.GetString2(388020))
            .HeaderTextValue(23, Resources2.StringTable.GetString2(388044))
            .HeaderTextValue(24, Resources2.StringTable.GetString2(388070))
            .HeaderTextValue(25, Resources2.StringTable.GetString2(388094))
            .HeaderTextValue(26, Resources2.StringTable.GetString2(388118))
            .HeaderTextValue(27, Resources2.StringTable.GetString2(480))
            .HeaderTextValue(28, Resources2.StringTable.GetString2(480))
            .HeaderTextValue(29, Resources2.StringTable.GetString2(480))
            .HeaderTextValue(30, Resources2.StringTable.GetString2(388802))
            .HeaderTextValue(31, Resources2.StringTable.GetString2(388824))
            .HeaderTextValue(32, Resources2.StringTable.GetString2(388172))
            .HeaderTextValue(33, Resources2.StringTable.GetString2(199128))

            .set_ColAlignment(8, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(9, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(10, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(14, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(15, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(16, DataGridViewContentAlignment.MiddleRight)
            .FixedRows = 1
            ' The types here match FlexVariazioni's: DateTime on 2, 3, 17 and 28, and Boolean on 0
            ' and 11.
            .set_ColDataType(2, GetType(DateTime))
            .set_ColDataType(3, GetType(DateTime))
            .set_ColDataType(0, GetType(System.Boolean))
            .set_ColDataType(11, GetType(System.Boolean))
            .set_ColHidden(1, True)

            .set_ColWidth(0, 40)
            .set_ColWidth(2, 70)
            .set_ColWidth(3, 70)
            .set_ColWidth(4, 70)
            .set_ColWidth(5, 320)
            .set_ColWidth(6, 90)
            .set_ColWidth(7, 110)
            .set_ColWidth(8, 90)
            .set_ColWidth(9, 90)
            .set_ColWidth(10, 90)
            .set_ColWidth(11, 40)
            .set_ColWidth(12, 55)
            .set_ColWidth(13, 100)
            .set_ColWidth(14, 90)
            .set_ColWidth(15, 90)
            .set_ColWidth(16, 90)
            .set_ColWidth(17, 100)
            .set_ColWidth(18, 100)
            .set_ColWidth(19, 100)
            .set_ColWidth(20, 100)
            .set_ColWidth(21, 70)
            .set_ColWidth(22, 110)
            .set_ColWidth(23, 40)
            .set_ColWidth(24, 50)
            .set_ColWidth(25, 60)
            .set_ColWidth(26, 60)
            ' Column 27 is 200 wide and column 28 is 100, against 80 and 80 in FlexVariazioni.
            ' Both are hidden, so the difference does not show unless they are unhidden elsewhere.
            .set_ColWidth(27, 200)
            .set_ColWidth(28, 100)
            .set_ColWidth(29, 70)
            .set_ColWidth(30, 45)
            .set_ColWidth(30, 45)
            .set_ColWidth(32, 45)
            .set_ColWidth(33, 80)
            ' The hidden list matches FlexVariazioni's except that column 23 is not hidden here.
            ' It stays visible and left-aligned together with column 24.
            .set_ColHidden(13, True)
            .set_ColHidden(14, True)
            .set_ColHidden(17, True)
            .set_ColHidden(18, True)
            .set_ColHidden(19, True)
            .set_ColHidden(20, True)
            .set_ColHidden(33, True)
            .set_ColHidden(21, True)
            .set_ColHidden(22, True)
            .set_ColHidden(27, True)
            .set_ColHidden(28, True)
            .set_ColHidden(29, True)
            .set_ColHidden(31, True)
            .set_ColHidden(34, True)

            .set_ColAlignment(25, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(26, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(23, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(24, DataGridViewContentAlignment.MiddleLeft)
            .SetGridStyle = 6

            .set_ColDataType(17, GetType(DateTime))
            .set_ColDataType(28, GetType(DateTime))
            .set_ColHidden(4, True)
            .set_ColHidden(7, False)
            .set_ColHidden(13, True)
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .ScrollBars = ScrollBars.Both
        End With
        ' FlexGridRiepilogo is only emptied here; no column layout for it is defined in this
        ' method.
        FlexGridRiepilogo.Clear()
        FlexGridRiepilogo.RowCount = 0


        With FlexScarti

            ' FlexScarti is cloned from FlexPassive when OptionDTR is checked, otherwise from
            ' FlexSource, and both are already configured above. The clone is reset right after by
            ' Clear, RowCount = 0 and ColumnCount = 0, so its columns are rebuilt from FlexSource
            ' in either case.
            If OptionDTR.Checked = True Then
                FlexScarti.Clone(FlexPassive)
            Else
                FlexScarti.Clone(FlexSource)
            End If



            .SetGridStyle = 6
            ' Black fore colour for cells and headers is set on FlexScarti only among these grids.
            .DefaultCellStyle.ForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.Black


            .Clear()
            .FixedRows = 1
            .RowCount = 0
            ' ColumnCount = 0 removes every column the clone left behind, and the Cols assignments
            ' below recreate them. FixedCols is copied from FlexSource, which was set to 0.
            .ColumnCount = 0
            .FixedCols = FlexSource.FixedCols
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(167270), 8)
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 28
            .EditMode = DataGridViewEditMode.EditOnKeystroke

            ' The column count comes from FlexSource (30) whichever grid was cloned. FlexPassive
            ' also has 30 columns, so the header and alignment loops below index the same 0 to 29
            ' range. RowCount is then taken from FlexSource as well.
            .Cols = FlexSource.Cols
            .RowCount = FlexSource.RowCount
            .Cols = FlexSource.Cols
            ' Type, width and hidden flag are copied from FlexSource for each column. FlexScarti
            ' therefore starts with FlexSource's visible set even when OptionDTR selected
            ' FlexPassive.
            For c = 0 To FlexSource.ColumnCount - 1
                .set_ColDataType(c, FlexSource.ColDataType(c))
                .set_ColWidth(c, FlexSource.get_get_ColWidth(c))
                .set_ColHidden(c, FlexSource.get_ColHidden(c))
            Next
            ' These calls override the copied flags. Columns 4, 6, 7 and 8 are shown, and 4 was
            ' hidden in FlexSource. Columns 11 and 19 are hidden, so the Boolean column 11 is not
            ' visible in FlexScarti although it keeps its copied type.
            .set_ColHidden(4, False)
            .set_ColHidden(8, False)
            .set_ColHidden(6, False)
            .set_ColHidden(7, False)

            .set_ColHidden(11, True)
            .set_ColHidden(19, True)

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Sorting is turned off on every column, so clicking a header does not reorder rows.
            ' The copy loop below writes cells by row index r in FlexSource's order.
            For Each col As DataGridViewColumn In .Columns
                col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            .ScrollBars = ScrollBars.Both

            ' Header texts and alignments follow the same grid that was chosen for the clone:
            ' FlexPassive under OptionDTR, FlexSource otherwise. Widths, types and hidden flags
            ' still come from FlexSource in both cases.
            If OptionDTR.Checked = True Then
                For c = 0 To FlexPassive.ColumnCount - 1
                    .HeaderTextValue(c, FlexPassive.Columns(c).HeaderText)
                Next
                For c = 0 To FlexPassive.ColumnCount - 1
                    .set_ColAlignment(c, FlexPassive.Columns(c).DefaultCellStyle.Alignment)
                Next
            Else
                For c = 0 To FlexSource.ColumnCount - 1
                    .HeaderTextValue(c, FlexSource.Columns(c).HeaderText)
                Next
                For c = 0 To FlexSource.ColumnCount - 1
                    .set_ColAlignment(c, FlexSource.Columns(c).DefaultCellStyle.Alignment)
                Next
            End If

            ' Cell text is copied over FlexSource's RowCount and Cols; only the TextMatrix strings
            ' are copied, not cell values or styles. FlexSource's rows were reset at the start of
            ' this method, so this loop covers only the rows left after that reset and after
            ' FixedRows = 1 was applied.
            For r = 0 To FlexSource.RowCount - 1
                .AddItem(Resources2.StringTable.GetString2(480), -1)
                For c = 0 To FlexSource.Cols - 1
                    ' Each cell of row r in FlexScarti receives the text of the same row and
                    ' column in FlexSource. Column c ranges over FlexSource.Cols, which equals
                    ' FlexScarti's column count set above.
                    .TextMatrix(r, c) = FlexSource.TextMatrix(r, c)
                Next
            Next

        End With
    End Sub
End Class
End Namespace
