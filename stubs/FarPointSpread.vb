' Stand-in for the FarPoint Spread control: each sheet is shown and held by a DataGridView.
' SaveExcel writes a real .xlsx through MiniExcel. A printer is a device and is not rebuilt:
' printing writes what would be printed (header, column labels, rows) to a UTF-8 text file in
' the folder named by SPREAD_PRINT_DIR, else the temp folder.
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports System.Text
Imports System.Windows.Forms

Namespace FarPoint.Excel
    Public Enum ExcelSaveFlags
        NoFlagsSet = 0
    End Enum
End Namespace

Namespace FarPoint.Win.Spread.Model
    Public Enum ReferenceStyle
        A1
        R1C1
    End Enum
End Namespace

Namespace FarPoint.Win.Spread.CellType
    Public Class DateTimeCellType
        Public Property Calendar As System.Globalization.Calendar
        Public Property CalendarSurroundingDaysColor As Color
        Public Property MaximumTime As TimeSpan
        Public Property TimeDefault As Date
    End Class
End Namespace

Namespace FarPoint.Win.Spread

    Public Enum ScrollBarPolicy
        AsNeeded
        Always
        Never
    End Enum

    Public Enum CellHorizontalAlignment
        General
        Left
        Center
        Right
    End Enum

    Public Enum CellVerticalAlignment
        General
        Top
        Center
        Bottom
    End Enum

    Public Enum PrintOrientation
        Auto
        Portrait
        Landscape
    End Enum

    Public Enum PrintType
        All
    End Enum

    Public Enum Centering
        None
        Horizontal
    End Enum

    Public Enum ResetOption
        None
        All
    End Enum

    Public Enum PrintHeader
        Show
        Hide
    End Enum

    Public Class StyleInfo
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property Locked As Boolean
        Public Property HorizontalAlignment As CellHorizontalAlignment
        Public Property VerticalAlignment As CellVerticalAlignment
        Public Property Parent As String
    End Class

    Public Class PrintMargin
        Public Property Left As Integer
        Public Property Right As Integer
        Public Property Top As Integer
        Public Property Bottom As Integer
    End Class

    Public Class ScaleRule
        Public Sub New(ByVal resetOption As ResetOption, ByVal startFactor As Single, ByVal endFactor As Single, ByVal interval As Single)
        End Sub
    End Class

    Public Class SmartPrintRulesCollection
        Inherits System.Collections.ObjectModel.Collection(Of ScaleRule)
    End Class

    Public Class PrintInfo
        Public Property Header As String = ""
        Public Property Footer As String = ""
        Public Property Margin As New PrintMargin
        Public Property Orientation As PrintOrientation
        Public Property PrintType As PrintType
        Public Property Centering As Centering
        Public Property SmartPrintRules As SmartPrintRulesCollection
        Public Property SmartPrintPagesWide As Integer
        Public Property SmartPrintPagesTall As Integer
        Public Property UseSmartPrint As Boolean
        Public Property ShowColumnHeader As PrintHeader
        Public Property ShowRowHeader As PrintHeader
        ''' <summary>The printer's name; the stand-in prints to a file whatever it names.</summary>
        Public Property Printer As String = ""
    End Class

    Public Class Column
        Private ReadOnly _column As DataGridViewColumn

        Friend Sub New(ByVal column As DataGridViewColumn)
            _column = column
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                Return _column.Index
            End Get
        End Property

        Public Property Label As String
            Get
                Return _column.HeaderText
            End Get
            Set(value As String)
                _column.HeaderText = value
            End Set
        End Property

        Public Property Width As Single
            Get
                Return _column.Width
            End Get
            Set(value As Single)
                _column.Width = CInt(value)
            End Set
        End Property

        Public Property Tag As Object
            Get
                Return _column.Tag
            End Get
            Set(value As Object)
                _column.Tag = value
            End Set
        End Property

        Public Property Resizable As Boolean
            Get
                Return _column.Resizable <> DataGridViewTriState.False
            End Get
            Set(value As Boolean)
                _column.Resizable = If(value, DataGridViewTriState.True, DataGridViewTriState.False)
            End Set
        End Property

        ''' <summary>
        ''' Alignment and CellType are only stored and never reach the grid, whereas in Spread they
        ''' govern how the column's cells are shown and edited.
        ''' </summary>
        Public Property HorizontalAlignment As CellHorizontalAlignment
        Public Property VerticalAlignment As CellVerticalAlignment
        Public Property CellType As Object
    End Class

    Public Class ColumnCollection
        Private ReadOnly _grid As DataGridView

        Friend Sub New(ByVal grid As DataGridView)
            _grid = grid
        End Sub

        Public Function [Get](ByVal index As Integer) As Column
            Return New Column(_grid.Columns(index))
        End Function

        ''' <summary>The column whose label is the given text.</summary>
        Default Public ReadOnly Property Item(ByVal label As String) As Column
            Get
                For Each c As DataGridViewColumn In _grid.Columns
                    If c.HeaderText = label Then Return New Column(c)
                Next
                Throw New ArgumentException("No column labelled " & label)
            End Get
        End Property
    End Class

    Public Class RowHeaderColumns
        Private ReadOnly _grid As DataGridView

        Friend Sub New(ByVal grid As DataGridView)
            _grid = grid
        End Sub

        Public ReadOnly Property [Default] As New Column(New DataGridViewTextBoxColumn)

        ''' <summary>
        ''' The index is ignored, so every row header column is the grid's single row header and
        ''' Get(0) and Get(1) share one width; in Spread each row header column has its own width.
        ''' </summary>
        Public Function [Get](ByVal index As Integer) As RowHeaderColumn
            Return New RowHeaderColumn(_grid)
        End Function
    End Class

    Public Class RowHeaderColumn
        Private ReadOnly _grid As DataGridView

        Friend Sub New(ByVal grid As DataGridView)
            _grid = grid
        End Sub

        Public Property Width As Single
            Get
                Return _grid.RowHeadersWidth
            End Get
            Set(value As Single)
                ' DataGridView throws for a row header width under 4, so any smaller width here, 0
                ' included, becomes 4 and the header stays visible.
                _grid.RowHeadersWidth = Math.Max(4, CInt(value))
            End Set
        End Property
    End Class

    Public Class Cell
        Private ReadOnly _cell As DataGridViewCell

        Friend Sub New(ByVal cell As DataGridViewCell)
            _cell = cell
        End Sub

        Public Property Value As Object
            Get
                Return _cell.Value
            End Get
            Set(value As Object)
                _cell.Value = value
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return _cell.Style.ForeColor
            End Get
            Set(value As Color)
                _cell.Style.ForeColor = value
            End Set
        End Property
    End Class

    ''' <summary>Column header cells: their value is the column's label.</summary>
    Public Class HeaderCellCollection
        Private ReadOnly _grid As DataGridView

        Friend Sub New(ByVal grid As DataGridView)
            _grid = grid
        End Sub

        ''' <summary>
        ''' The row is ignored, so every column header row reads and writes the column's one label;
        ''' in Spread each header row holds its own cells.
        ''' </summary>
        Public Function [Get](ByVal row As Integer, ByVal column As Integer) As HeaderCell
            Return New HeaderCell(_grid.Columns(column))
        End Function
    End Class

    Public Class HeaderCell
        Private ReadOnly _column As DataGridViewColumn

        Friend Sub New(ByVal column As DataGridViewColumn)
            _column = column
        End Sub

        Public Property Value As Object
            Get
                Return _column.HeaderText
            End Get
            Set(value As Object)
                _column.HeaderText = value & ""
            End Set
        End Property
    End Class

    Public Class Row
        Private ReadOnly _row As DataGridViewRow

        Friend Sub New(ByVal row As DataGridViewRow)
            _row = row
        End Sub

        Public Property Height As Single
            Get
                Return _row.Height
            End Get
            Set(value As Single)
                _row.Height = CInt(value)
            End Set
        End Property
    End Class

    Public Class RowCollection
        Private ReadOnly _grid As DataGridView

        Friend Sub New(ByVal grid As DataGridView)
            _grid = grid
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As Row
            Get
                Return New Row(_grid.Rows(index))
            End Get
        End Property
    End Class

    Public Class SheetPart
        Public Property DefaultStyle As New StyleInfo
        Public Property Cells As HeaderCellCollection
        Public Property Columns As RowHeaderColumns
    End Class

    Public Class SheetView
        Inherits Component
        Implements ISupportInitialize

        Friend ReadOnly Grid As New DataGridView With {.AllowUserToAddRows = False, .ReadOnly = True, .Dock = DockStyle.Fill}

        Public Property SheetName As String
        Public Property ReferenceStyle As Model.ReferenceStyle
        Public Property ActiveColumnIndex As Integer
        Public Property ActiveRowIndex As Integer
        Public Property ColumnFooter As New SheetPart
        Public Property ColumnHeader As New SheetPart With {.Cells = New HeaderCellCollection(Grid)}
        Public Property FilterBar As New SheetPart
        Public Property RowHeader As New SheetPart With {.Columns = New RowHeaderColumns(Grid)}
        Public Property DefaultStyle As New StyleInfo
        Public Property ColumnFooterSheetCornerStyle As New StyleInfo
        Public Property FilterBarHeaderStyle As New StyleInfo
        Public Property SheetCornerStyle As New StyleInfo
        Public Property PrintInfo As New PrintInfo
        Public ReadOnly Property Columns As New ColumnCollection(Grid)
        Public ReadOnly Property Rows As New RowCollection(Grid)

        Public ReadOnly Property Cells(ByVal row As Integer, ByVal column As Integer) As Cell
            Get
                Return New Cell(Grid.Rows(row).Cells(column))
            End Get
        End Property

        ''' <summary>
        ''' Only rows and columns are cleared, and styles, PrintInfo, the sheet name and the active
        ''' indices stay, whereas Spread's Reset returns the whole sheet to its defaults.
        ''' </summary>
        Public Sub Reset()
            Grid.Rows.Clear()
            Grid.Columns.Clear()
        End Sub

        Public Property ColumnCount As Integer
            Get
                Return Grid.ColumnCount
            End Get
            Set(value As Integer)
                Grid.ColumnCount = value
            End Set
        End Property

        Public Property RowCount As Integer
            Get
                Return Grid.RowCount
            End Get
            Set(value As Integer)
                Grid.RowCount = value
            End Set
        End Property

        Public Function GetPreferredRowHeight(ByVal row As Integer) As Single
            Return Grid.Rows(row).GetPreferredHeight(row, DataGridViewAutoSizeRowMode.AllCells, True)
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class SheetViewCollection
        Inherits System.Collections.ObjectModel.Collection(Of SheetView)

        Private ReadOnly _owner As FpSpread

        Friend Sub New(ByVal owner As FpSpread)
            _owner = owner
        End Sub

        Public Sub AddRange(ByVal sheets() As SheetView)
            For Each s As SheetView In sheets
                Add(s)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As SheetView)
            MyBase.InsertItem(index, item)
            ' Only the first sheet added gets its grid put on the control, so later sheets and
            ' ActiveSheetIndex never change what is on screen, whereas Spread shows the active
            ' sheet.
            If Count = 1 Then _owner.Controls.Add(item.Grid)
        End Sub
    End Class

    Public Class FpSpread
        Inherits UserControl
        Implements ISupportInitialize

        Public ReadOnly Property Sheets As SheetViewCollection
        Public Property ActiveSheetIndex As Integer
        Public Property HorizontalScrollBarPolicy As ScrollBarPolicy

        Public Sub New()
            Sheets = New SheetViewCollection(Me)
        End Sub

        ''' <summary>Writes the sheet's column labels and the cells as shown to an .xlsx file.</summary>
        Public Function SaveExcel(ByVal fileName As String, ByVal flags As FarPoint.Excel.ExcelSaveFlags) As Boolean
            Dim grid As DataGridView = Sheets(ActiveSheetIndex).Grid
            Dim rows As New List(Of Dictionary(Of String, Object))
            For Each r As DataGridViewRow In grid.Rows
                Dim values As New Dictionary(Of String, Object)
                For Each c As DataGridViewColumn In grid.Columns
                    ' Cells are keyed by column label, so columns that share a label collapse into
                    ' one Excel column holding the last such column's value; Spread saves every
                    ' column.
                    values(c.HeaderText) = r.Cells(c.Index).Value
                Next
                rows.Add(values)
            Next
            ' flags is never read and the file is always XLSX, overwritten if present; in Spread
            ' the flags decide what the save writes.
            MiniExcelLibs.MiniExcel.SaveAs(fileName, rows, excelType:=MiniExcelLibs.ExcelType.XLSX, overwriteFile:=True)
            Return True
        End Function

        ''' <summary>Writes what the sheet would print to a text file and returns its path.</summary>
        Public Function PrintSheet(ByVal sheetIndex As Integer) As String
            Dim sheet As SheetView = Sheets(sheetIndex)
            Dim folder As String = Environment.GetEnvironmentVariable("SPREAD_PRINT_DIR")
            If String.IsNullOrEmpty(folder) Then folder = Path.GetTempPath()
            Directory.CreateDirectory(folder)
            Dim file As String = Path.Combine(folder, Name & "-" & Date.Now.ToString("yyyyMMddHHmmssfff") & ".txt")
            Using w As New StreamWriter(file, False, New UTF8Encoding(False))
                w.WriteLine(sheet.PrintInfo.Header)
                w.WriteLine(String.Join(vbTab, sheet.Grid.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText)))
                For Each r As DataGridViewRow In sheet.Grid.Rows
                    w.WriteLine(String.Join(vbTab, r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value & "")))
                Next
                w.WriteLine(sheet.PrintInfo.Footer)
            End Using
            Return file
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
