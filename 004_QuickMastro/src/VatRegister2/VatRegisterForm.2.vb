' Partial Windows Forms class for a register screen that fills a grid and prints it with a header
' and footer built from a settings record. The constructor opens a table through BatchRunner and
' ApolloAPI, reads a decoded title from each of rows 1 to 4, and closes it. The print handler
' opens the same kind of table, reads text fields from row 1 and closes it before composing the
' header and footer. Each sx_Go and sx_GetString call falls between the open and the sx_Close
' call.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Apollo
Imports Data
Imports ControlTheming
Imports CodeValues
Imports Resources2
Imports Activation
Imports SessionState
Namespace VatRegister2
Partial Friend Class VatRegisterForm
    Inherits System.Windows.Forms.Form
    Public WithEvents chkNonPagati As System.Windows.Forms.CheckBox
    Public WithEvents chkSoloPagati As System.Windows.Forms.CheckBox
    Public WithEvents ExportXlsButton As System.Windows.Forms.Button
    Public WithEvents ExportPdfButton As System.Windows.Forms.Button
    Public WithEvents chkNonInviati As System.Windows.Forms.CheckBox
    Public WithEvents chkInviati As System.Windows.Forms.CheckBox
    Private _isLoaded As Boolean = False
    ''' <summary>
    ''' Appended as text to the printed middle header. With the default of 1, the header becomes the
    ''' chosen prefix followed by "1".
    ''' </summary>
    Public RegisterType As Short = 1
    ''' <summary>
    ''' VB array bounds are upper indices, so each of these arrays holds indices 0 through the
    ''' number given. For example, _pageSizes holds 14 elements.
    ''' </summary>
    Private _pageSizes(13) As Short
    Private _columnWidths(13) As Short
    Private _amounts(30) As Double
    ''' <summary>
    ''' The constructor fills only indices 1 to 4. Indices 0 and 5 stay Nothing, and indices 1 to 4
    ''' also stay Nothing when the batch call returns False.
    ''' </summary>
    Private _sectionTitles(5) As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        AppUtilities.WFRM_Default(Me, Nothing, Nothing)
        _isLoaded = False
        ' The table rows are read only when the batch call returns True. After the loop, sx_Close
        ' releases the table opened here.
        If BatchRunner.RunUnorderedBatch("", True) Then
            Dim i As Integer
            For i = 1 To 4
                ApolloAPI.sx_Go(i)
                ' Each row's field is trimmed, then decoded, and then stored at the same index as
                ' the row number.
                _sectionTitles(i) = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(9258)).Trim)
            Next
            ApolloAPI.sx_Close()
        End If
    End Sub
    Public Sub OnFormLoad(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
    End Sub
    ''' <summary>
    ''' Returns False when the first marker is absent, when no second marker follows it, when a
    ''' third marker follows it, or when the string ends with the second marker. The text comparison
    ''' ignores case. The parameter is ByRef, but the method never changes it.
    ''' </summary>
    Public Function IsValidCode(ByRef MyStr As String) As Boolean
        IsValidCode = True
        Dim iTmp As Short
        Dim i1 As Short
        Dim i2 As Short
        With Me
            iTmp = InStr(1, MyStr, StringTable.GetString2(226698), CompareMethod.Text)
            ' Both later searches start two characters past the first marker. If the first marker
            ' is at position 3, a second marker at position 4 is not found. When iTmp is 0, the
            ' searches start at position 2.
            i1 = InStr(iTmp + 2, MyStr, StringTable.GetString2(584), CompareMethod.Text)
            i2 = InStr(iTmp + 2, MyStr, StringTable.GetString2(226704), CompareMethod.Text)
            If iTmp = 0 Or i1 = 0 Or i2 <> 0 Or QuickMastro.DateFormatter.Right(MyStr, 1) = StringTable.GetString2(584) Then
                IsValidCode = False
            End If
        End With
    End Function
    Private Sub ClearErrorState()
        Exit Sub
        Resume Next
    End Sub
    Private Sub cmdFiltro_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdFiltro.Click
        ' Reloads the grid using the current filter value.
        LoadRegisterData(CurrentFilter)
    End Sub
    Private Sub ResizeToScreen()
        Dim d As System.Drawing.Rectangle

        ' On a 1920x1080 screen, this gives a height of 1020 and a width of 1880, and the next
        ' line caps the width at 1400.
        Height = AppState.ScreenInfo.pubMainScreen.Bounds.Height - 60
        Width = AppState.ScreenInfo.pubMainScreen.Bounds.Width - 40
        If Width > 1400 Then Width = 1400
        d = AppUtilities.GetFormRectangle(Me, 0, 0, True)

        With ssTabRegIVA
            ' The tab control fills the form from its own top down to a 77-pixel bottom margin and
            ' is 10 pixels narrower than the form.
            .Height = Height - .Top - 77
            .Width = Width - 10
        End With


        gridRegIVA.Dock = DockStyle.Fill
    End Sub


    Private Sub OnExitClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdAnnulla.Click
        Close()
    End Sub


    Private Sub PrintRegister(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdPrint.Click
        ' Printing happens only when this license check returns True. Otherwise the click does
        ' nothing.
        If LicenseChecks.IsFieldEditable(StringTable.GetString2(104054), False) Then

            Dim MyIntest As String
            Dim MyNumOrd As String
            Dim MyPagina As String
            Dim MyDalTe As String
            Dim MyAlDan As String
            Dim MyData As String
            Dim MyLista As String


            BatchRunner.RunUnorderedBatch("", True)
            ApolloAPI.sx_Go(1)
            MyIntest = ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim
            MyData = ApolloAPI.sx_GetString(StringTable.GetString2(104080)).Trim
            MyPagina = ApolloAPI.sx_GetString(StringTable.GetString2(104088)).Trim
            MyNumOrd = ApolloAPI.sx_GetString(StringTable.GetString2(104096)).Trim
            MyLista = ApolloAPI.sx_GetString(StringTable.GetString2(104104)).Trim
            MyDalTe = ApolloAPI.sx_GetString(StringTable.GetString2(104112)).Trim
            MyAlDan = ApolloAPI.sx_GetString(StringTable.GetString2(94020)).Trim
            Dim MyAlData = ApolloAPI.sx_GetString(StringTable.GetString2(104120)).Trim
            Dim MyNumeroPagina = ApolloAPI.sx_GetString(StringTable.GetString2(104130)).Trim
            Dim MyNumeroRegistro = ApolloAPI.sx_GetString(StringTable.GetString2(104140)).Trim
            ' Every field is read from row 1 before the table is closed, because later steps use
            ' only these local strings.
            ApolloAPI.sx_Close()

            Dim MyStr As String
            MyStr = StringTable.GetString2(104150) & MyPagina & StringTable.GetString2(104164) & MyData & StringTable.GetString2(59918) & MyNumOrd & StringTable.GetString2(480) & MyAlDan & StringTable.GetString2(59918) &
        MyLista & StringTable.GetString2(480) & MyDalTe
            Dim MyStampaConRiga As Boolean = True
            Dim MyPaginaHor As Integer = 1

            Dim MyHeaderLeft As String = ""
            Dim MyHeaderMiddle As String = ""
            Dim MyFooterMiddle As String = ""
            Dim MyFooterLeft As String = ""
            Dim MyFooterRight As String = ""

            ' The left footer joins the trimmed heading field, the trimmed order number and the
            ' list field, with separator strings between them.
            MyFooterLeft = Trim(MyIntest) & StringTable.GetString2(2238) & Trim(MyNumOrd) & StringTable.GetString2(480) & MyLista
            MyHeaderMiddle = StringTable.GetString2(226712) & RegisterType.ToString
            ' The four filter checks run in order and each replaces the prefix on a match, so the
            ' last matching filter sets the header. When no filter matches, the header keeps the
            ' default prefix.
            If CurrentFilter = StringTable.GetString2(54278) Then
                MyHeaderMiddle = StringTable.GetString2(226712) & RegisterType.ToString
            End If
            If CurrentFilter = StringTable.GetString2(54286) Then
                MyHeaderMiddle = StringTable.GetString2(226776) & RegisterType.ToString
            End If
            If CurrentFilter = StringTable.GetString2(50548) Then
                MyHeaderMiddle = StringTable.GetString2(226846) & RegisterType.ToString
            End If
            If CurrentFilter = StringTable.GetString2(50566) Then
                MyHeaderMiddle = StringTable.GetString2(226886) & RegisterType.ToString
            End If
            MyFooterMiddle = StringTable.GetString2(104234) & MyData & StringTable.GetString2(104250) & MyPagina & StringTable.GetString2(59918)

            ' Columns 0 and 23 are hidden so they are left out of the printout. They are shown
            ' again once Print returns.
            gridRegIVA.set_ColHidden(0, True)
            gridRegIVA.set_ColHidden(23, True)
            ' The constructor receives the grid, True for printing with row lines, and 1 as the
            ' horizontal page count.
            Dim myStP As New QuickMastro.ClassPrintGriglia(gridRegIVA, MyStampaConRiga, Nothing, MyPaginaHor, "")

            myStP.pubHeaderLeft = MyHeaderLeft
            myStP.pubHeaderMiddle = MyHeaderMiddle
            myStP.pubFooterMiddle = MyFooterMiddle
            myStP.pubFooterLeft = MyFooterLeft
            myStP.pubFooterRight = MyFooterRight
            myStP.Print(True)
            gridRegIVA.set_ColHidden(0, False)
            gridRegIVA.set_ColHidden(23, False)
        Else

        End If
    End Sub
    Private Sub HandleKeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' ASCII 27 is the Escape key, which closes the form.
        If KeyAscii = 27 Then Close()

        eventArgs.KeyChar = Chr(KeyAscii)
        ' A key code of 0 suppresses the key. Every other key passes through unchanged.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Public Sub ResetGridLayout(ByVal Titolo As String)
        'Initialize the GridRegIVA control
        With gridRegIVA
            ' Clears the grid and resets its row and column counts, fixed areas and styling before
            ' the two title rows are added.
            .Clear()
            .RowCount = 0
            .FixedRows = 1
            .FixedCols = 0
            .BackColorFixed = ColorTranslator.FromOle(RGB(190, 190, 190))
            .Font = VB6.FontChangeSize(.Font, 8)
            .MultiSelect = False
            .SetGridStyle = 7


            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .RowCount = 0
            .Clear()

            'Set the number of columns
            .ColumnCount = 32
            .IsNewTable = True

            ' This replaces the centred alignment set earlier, so column headers end up
            ' left-aligned.
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            ' The grid font is changed again below to bold at size 14, while cell text keeps this
            ' regular size-8 font.
            .Font = New Font(StringTable.GetString2(14926), 8, FontStyle.Bold)
            .DefaultCellStyle.Font = New Font(StringTable.GetString2(14926), 8, FontStyle.Regular)
            .ColumnHeadersVisible = True

            .ColWidth(0) = 1000
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter


            .Font = VB6.FontChangeBold(gridRegIVA.Font, True)
            .Font = VB6.FontChangeSize(gridRegIVA.Font, 14)
            ' Both rows are added while the bold size-14 font is active. Afterwards only bold is
            ' switched off, so the size stays at 14.
            .AddItem(StringTable.GetString2(480), -1)
            .AddItem(StringTable.GetString2(226934), -1)

            .Font = VB6.FontChangeBold(gridRegIVA.Font, False)
        End With
    End Sub


End Class
End Namespace
