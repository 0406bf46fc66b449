''' <summary>Marker type named by the ToolboxBitmap attribute of UC_DataGridView.</summary>
Friend Class TheToolboxItem
End Class

''' <summary>
''' Holds the indexed properties callers use beside the get_X/set_X methods of UC_DataGridView
''' (VB forbids a property and its same-named accessor methods in one class). Each one forwards
''' to the method of UC_DataGridView; its two-argument ColWidth/ColHidden/ColAlignment/ColDataType
''' are Private, so outside callers reach these properties.
''' </summary>
Public MustInherit Class UC_DataGridViewBase
    Inherits System.Windows.Forms.DataGridView

    Private ReadOnly Property Flex As UC_DataGridView
        Get
            Return DirectCast(Me, UC_DataGridView)
        End Get
    End Property
    Public Property TextMatrix(ByVal iRow As Integer, ByVal iCol As Integer) As String
        Get
            Return Flex.get_TextMatrix(iRow, iCol)
        End Get
        Set(ByVal value As String)
            Flex.set_TextMatrix(iRow, iCol, value)
        End Set
    End Property
    Public Property RowHeight(ByVal iRow As Integer) As Integer
        Get
            Return Flex.get_RowHeight(iRow)
        End Get
        Set(ByVal value As Integer)
            Flex.set_RowHeight(iRow, value)
        End Set
    End Property
    Public Property ColWidth(ByVal iCol As Integer) As Integer
        Get
            Return Flex.get_ColWidth(iCol)
        End Get
        Set(ByVal value As Integer)
            Flex.set_ColWidth(iCol, value)
        End Set
    End Property
    Public Property ColHidden(ByVal iCol As Integer) As Boolean
        Get
            Return Flex.get_ColHidden(iCol)
        End Get
        Set(ByVal value As Boolean)
            Flex.set_ColHidden(iCol, value)
        End Set
    End Property
    Public WriteOnly Property ColAlignment(ByVal iCol As Integer) As DataGridViewContentAlignment
        Set(ByVal value As DataGridViewContentAlignment)
            Flex.set_ColAlignment(iCol, value)
        End Set
    End Property
    Public Property ColDataType(ByVal iCol As Integer) As Type
        Get
            Return Flex.get_ColDataType(iCol)
        End Get
        Set(ByVal value As Type)
            Flex.set_ColDataType(iCol, value)
        End Set
    End Property
    Public WriteOnly Property CellBack(ByVal iRow As Integer, ByVal iCol As Integer, ByVal iRow2 As Integer, ByVal iCol2 As Integer) As Color
        Set(ByVal value As Color)
            Flex.set_CellBack(iRow, iCol, iRow2, iCol2, value)
        End Set
    End Property
    Public WriteOnly Property CellFore(ByVal iRow As Integer, ByVal iCol As Integer, ByVal iRow2 As Integer, ByVal iCol2 As Integer) As Color
        Set(ByVal value As Color)
            Flex.set_CellFore(iRow, iCol, iRow2, iCol2, value)
        End Set
    End Property
    Public WriteOnly Property CellAlign(ByVal iRow As Integer, ByVal iCol As Integer, ByVal iRow2 As Integer, ByVal iCol2 As Integer) As DataGridViewContentAlignment
        Set(ByVal value As DataGridViewContentAlignment)
            Flex.set_CellAlign(iRow, iCol, iRow2, iCol2, value)
        End Set
    End Property
    Public WriteOnly Property CellFont(ByVal iRow As Integer, ByVal iCol As Integer, ByVal iRow2 As Integer, ByVal iCol2 As Integer, ByVal iSize As Integer) As FontStyle
        Set(ByVal value As FontStyle)
            Flex.set_CellFont(iRow, iCol, iRow2, iCol2, iSize, value)
        End Set
    End Property
    Public WriteOnly Property RowHidden(ByVal iRow As Integer) As Boolean
        Set(ByVal value As Boolean)
            Flex.set_RowHidden(iRow, value)
        End Set
    End Property
    Public WriteOnly Property ColNumFormat(ByVal iCol As Integer) As String
        Set(ByVal value As String)
            Flex.set_ColNumFormat(iCol, value)
        End Set
    End Property
    Public WriteOnly Property ColComboList(ByVal iCol As Integer) As String
        Set(ByVal value As String)
            Flex.set_ColComboList(iCol, value)
        End Set
    End Property
    ''' <summary>The getter of the property named get_ColWidth, under its accessor name.</summary>
    Public Function get_get_ColWidth(Optional ByVal iCol As Integer = -1) As Integer
        Return Flex.get_ColWidth(iCol)
    End Function
End Class

' Style names callers pass to SetGridStyle, each one the UC_DataGridView.GridStyle value it stands for.
Public Enum CustomGridStyle
    SingleRowSelect = UC_DataGridView.GridStyle.SingleStd
End Enum
Public Enum ENUM_GRID_STYLE
    DELIMITED = UC_DataGridView.GridStyle.SingleStd
End Enum
Public Enum ETYPEGRIGLIA
    DARECAVE_MERGE_VERTI = UC_DataGridView.GridStyle.SingleStd
End Enum
Public Enum TIPO_FORMATO_GRIGLIA
    Formato_Vario = UC_DataGridView.GridStyle.SingleStd
End Enum

Partial Public Class UC_DataGridView
    Enum GridStyleConstants
        ClassicStyle = GridStyle.SingleStd
    End Enum
    Enum GridStyleEnum
        _3D_Grid = GridStyle.SingleStd
    End Enum
    Enum GridStile
        GridEmpty = GridStyle.None
    End Enum
    Enum CGridStyle
        GS_Large = GridStyle.ExcelWideBorder
    End Enum
    Enum TextGridStyle
        Excel = GridStyle.Excel
    End Enum

    ''' <summary>The grid itself, for callers that set DataGridView members through this name.</summary>
    ReadOnly Property FlexDataSource As DataGridView
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Gives arr upper bounds (nRows, nCols), keeping the entries both sizes share; new entries
    ''' are -1 (not merged).
    ''' </summary>
    Private Sub ResizeBidimArray(ByRef arr(,) As Integer, ByVal nRows As Integer, ByVal nCols As Integer)
        Dim newArr(nRows, nCols) As Integer
        For r As Integer = 0 To nRows
            For c As Integer = 0 To nCols
                newArr(r, c) = If(r <= UBound(arr, 1) AndAlso c <= UBound(arr, 2), arr(r, c), -1)
            Next
        Next
        arr = newArr
    End Sub
End Class
