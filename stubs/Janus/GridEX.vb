' Stand-in for the commercial Janus GridEX control: only the members that src/App.vb calls
' (FormattingRow4InventoryType and ParseText), and GroupHeader, a row type that is no record.
' Tables, rows and cells are plain holders that a caller fills; a row's RowStyle keeps the style a
' RowLoad handler gives it.
Imports System.Collections.Generic
Imports System.Drawing

Namespace Janus.Windows.GridEX

    Public Enum RowType
        Record
        GroupHeader
    End Enum

    Public Enum AlphaMode
        UseBackColor
    End Enum

    Public Enum BackgroundGradientMode
        WindowsXP
    End Enum

    ''' <summary>
    ''' Unlike the Janus GridEX, which is a Windows Forms control, this class inherits from no
    ''' Control and holds only a plain Tables list, with no columns, rows, events or painting of its
    ''' own.
    ''' </summary>
    Public Class GridEX
        Public ReadOnly Property Tables As New List(Of GridEXTable)
    End Class

    Public Class GridEXTable
    End Class

    Public Class GridEXColumn
        Public Property Key As String
        Public Property Type As Type

        Public Sub New(ByVal key As String, ByVal type As Type)
            Me.Key = key
            Me.Type = type
        End Sub
    End Class

    Public Class GridEXCell
        Public Property Column As GridEXColumn
        Public Property Value As Object

        Public Sub New(ByVal column As GridEXColumn, ByVal value As Object)
            Me.Column = column
            Me.Value = value
        End Sub
    End Class

    Public Class GridEXCellCollection
        Private ReadOnly mCells As New List(Of GridEXCell)

        Public Sub Add(ByVal cell As GridEXCell)
            mCells.Add(cell)
        End Sub

        Default Public ReadOnly Property Item(ByVal columnKey As String) As GridEXCell
            Get
                Return mCells.Find(Function(c) String.Equals(c.Column.Key, columnKey, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class

    Public Class GridEXFormatStyle
        Public Property BackColor As Color
        Public Property BackColorGradient As Color
        Public Property BackColorAlphaMode As AlphaMode
        Public Property BackgroundGradientMode As BackgroundGradientMode
    End Class

    Public Class GridEXRow
        Public Property GridEX As GridEX
        Public Property Table As GridEXTable
        Public Property RowType As RowType
        Public ReadOnly Property Cells As New GridEXCellCollection
        Public Property RowStyle As GridEXFormatStyle

        Public Sub New(ByVal grid As GridEX, ByVal table As GridEXTable, ByVal rowType As RowType)
            Me.GridEX = grid
            Me.Table = table
            Me.RowType = rowType
        End Sub
    End Class

    Public Class RowLoadEventArgs
        Inherits EventArgs

        Public ReadOnly Property Row As GridEXRow

        Public Sub New(ByVal row As GridEXRow)
            Me.Row = row
        End Sub
    End Class

End Namespace
