' Stand-in for FarPoint Spread for WinForms, which no registry serves: only the members that elmeTra calls.
' A SheetView holds the cells; FpSpread shows its first sheet through a WinForms DataGridView in virtual
' mode, and turns the grid's clicks into the sheet's ticks and its own events. Style values are only kept.
Namespace FarPoint.Win
    Public Enum VisualStyles
        Auto
    End Enum
End Namespace

Namespace FarPoint.Win.Spread.Model
    Public Enum ReferenceStyle
        A1
        R1C1
    End Enum
End Namespace

Namespace FarPoint.Win.Spread.CellType
    Public Class CheckBoxCellType
    End Class

    Public Class TextCellType
        Public Property Multiline As Boolean
        Public Property WordWrap As Boolean
    End Class

    Public Class ButtonCellType
        Public Property Text As String
        Public Property ButtonColor2 As Color
        Public Property DarkColor As Color
    End Class
End Namespace

Namespace FarPoint.Win.Spread
    Public Enum ScrollBarPolicy
        AsNeeded
    End Enum

    Public Enum DefaultSpreadSkins
        Office2016White
    End Enum

    Public Enum DefaultSkins
        [Default]
    End Enum

    Public Enum CellHorizontalAlignment
        General
        Left
        Center
    End Enum

    Public Enum CellVerticalAlignment
        General
        Top
    End Enum

    Public Enum NonEmptyItemFlag
        Data
    End Enum

    Public Class StyleInfo
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property HorizontalAlignment As CellHorizontalAlignment
        Public Property VerticalAlignment As CellVerticalAlignment
        Public Property Locked As Boolean
        Public Property Parent As String
        Public Property VisualStyles As VisualStyles
    End Class

    Public Class AreaPart
        Public Property VisualStyles As VisualStyles
        Public Property Resizable As Boolean = True
    End Class

    Public Class AreaParts
        Public ReadOnly Property [Default] As New AreaPart
    End Class

    ' A header, footer or filter bar of the sheet; the column header's cells hold the column labels.
    Public Class SheetArea
        Public ReadOnly Property Columns As New AreaParts
        Public ReadOnly Property Rows As New AreaParts
        Public ReadOnly Property DefaultStyle As New StyleInfo
        Public ReadOnly Property Cells As CellCollection

        Friend Sub New(sheet As SheetView)
            Cells = New CellCollection(sheet)
            Cells.Rows.Add(New RowData)
        End Sub
    End Class

    Friend Class CellData
        Public Value As Object
        Public ForeColor As Color
        Public Tag As Object
    End Class

    Friend Class RowData
        Public Height As Single = 20
        Public ReadOnly Cells As New Dictionary(Of Integer, CellData)
    End Class

    Public Class CellCollection
        Friend ReadOnly Rows As New List(Of RowData)
        Friend ReadOnly Sheet As SheetView

        Friend Sub New(sheet As SheetView)
            Me.Sheet = sheet
        End Sub

        Friend Function Data(row As Integer, column As Integer) As CellData
            Dim cd As CellData = Nothing
            If Not Rows(row).Cells.TryGetValue(column, cd) Then
                cd = New CellData
                Rows(row).Cells(column) = cd
            End If
            Return cd
        End Function

        Default Public ReadOnly Property Item(row As Integer, column As Integer) As Cell
            Get
                Return New Cell(Me, row, column, row, column)
            End Get
        End Property

        Default Public ReadOnly Property Item(row As Integer, column As Integer, row2 As Integer, column2 As Integer) As Cell
            Get
                Return New Cell(Me, row, column, row2, column2)
            End Get
        End Property

        Public Function [Get](row As Integer, column As Integer) As Cell
            Return Item(row, column)
        End Function
    End Class

    ' One cell or a range of cells: reading gives the first cell's value, setting sets every cell.
    Public Class Cell
        Private ReadOnly cells As CellCollection
        Private ReadOnly row, column, row2, column2 As Integer

        Friend Sub New(cells As CellCollection, row As Integer, column As Integer, row2 As Integer, column2 As Integer)
            Me.cells = cells : Me.row = row : Me.column = column : Me.row2 = row2 : Me.column2 = column2
        End Sub

        Private Sub SetAll(action As Action(Of CellData))
            For r = row To row2
                For c = column To column2
                    action(cells.Data(r, c))
                Next
            Next
            cells.Sheet.Changed(False)
        End Sub

        Public Property Value As Object
            Get
                Return cells.Data(row, column).Value
            End Get
            Set(value As Object)
                SetAll(Sub(d) d.Value = value)
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return cells.Data(row, column).ForeColor
            End Get
            Set(value As Color)
                SetAll(Sub(d) d.ForeColor = value)
            End Set
        End Property

        Public Property Tag As Object
            Get
                Return cells.Data(row, column).Tag
            End Get
            Set(value As Object)
                SetAll(Sub(d) d.Tag = value)
            End Set
        End Property
    End Class

    Public Class Column
        Private ReadOnly sheet As SheetView
        Public ReadOnly Property Index As Integer
        Public Property CellType As Object
        Public Property Tag As Object
        Public Property Width As Single = 60
        Public Property Locked As Boolean
        Public Property HorizontalAlignment As CellHorizontalAlignment
        Public Property VerticalAlignment As CellVerticalAlignment

        Friend Sub New(sheet As SheetView, index As Integer)
            Me.sheet = sheet : Me.Index = index
        End Sub

        Public Property Label As String
            Get
                Return sheet.ColumnHeader.Cells(0, Index).Value & ""
            End Get
            Set(value As String)
                sheet.ColumnHeader.Cells(0, Index).Value = value
            End Set
        End Property
    End Class

    Public Class ColumnCollection
        Friend ReadOnly List As New List(Of Column)

        Public Function [Get](index As Integer) As Column
            Return List(index)
        End Function

        ' A column is found by its Tag.
        Default Public ReadOnly Property Item(tag As String) As Column
            Get
                Return List.Find(Function(col) tag.Equals(col.Tag))
            End Get
        End Property
    End Class

    Public Class Row
        Private ReadOnly sheet As SheetView
        Private ReadOnly index As Integer

        Friend Sub New(sheet As SheetView, index As Integer)
            Me.sheet = sheet : Me.index = index
        End Sub

        Public Property Height As Single
            Get
                Return sheet.Cells.Rows(index).Height
            End Get
            Set(value As Single)
                sheet.Cells.Rows(index).Height = value
                If sheet.Owner IsNot Nothing Then sheet.Owner.Grid.Rows(index).Height = value
            End Set
        End Property
    End Class

    Public Class RowCollection
        Private ReadOnly sheet As SheetView

        Friend Sub New(sheet As SheetView)
            Me.sheet = sheet
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As Row
            Get
                Return New Row(sheet, index)
            End Get
        End Property
    End Class

    Public Class SheetView
        Implements ISupportInitialize

        Friend Owner As FpSpread
        Public Property SheetName As String
        Public Property ReferenceStyle As Model.ReferenceStyle
        Public Property ActiveSkin As DefaultSkins
        Public Property Protect As Boolean
        Public Property ActiveRowIndex As Integer
        Public Property ActiveColumnIndex As Integer
        Public ReadOnly Property DefaultStyle As New StyleInfo
        Public ReadOnly Property SheetCornerStyle As New StyleInfo
        Public ReadOnly Property ColumnFooterSheetCornerStyle As New StyleInfo
        Public ReadOnly Property FilterBarHeaderStyle As New StyleInfo
        Public ReadOnly Property ColumnHeader As SheetArea
        Public ReadOnly Property ColumnFooter As SheetArea
        Public ReadOnly Property RowHeader As SheetArea
        Public ReadOnly Property FilterBar As SheetArea
        Public ReadOnly Property Cells As CellCollection
        Public ReadOnly Property Columns As New ColumnCollection
        Public ReadOnly Property Rows As RowCollection

        Public Sub New()
            ColumnHeader = New SheetArea(Me)
            ColumnFooter = New SheetArea(Me)
            RowHeader = New SheetArea(Me)
            FilterBar = New SheetArea(Me)
            Cells = New CellCollection(Me)
            Rows = New RowCollection(Me)
        End Sub

        ''' <summary>
        ''' Only the row and column counts go back to zero in this stub; styles, names, skin and
        ''' other sheet settings stay as they were. Spread's Reset returns the whole sheet to its
        ''' default settings.
        ''' </summary>
        Public Sub Reset()
            RowCount = 0
            ColumnCount = 0
        End Sub

        Public Property RowCount As Integer
            Get
                Return Cells.Rows.Count
            End Get
            Set(value As Integer)
                If value < Cells.Rows.Count Then Cells.Rows.RemoveRange(value, Cells.Rows.Count - value)
                While Cells.Rows.Count < value
                    Cells.Rows.Add(New RowData)
                End While
                Changed(True)
            End Set
        End Property

        ''' <summary>
        ''' Grid columns are built once, in FpSpread.EndInit, and this setter never calls Changed.
        ''' Columns added or removed after that never reach the shown grid, unlike Spread, whose
        ''' view follows the sheet's column count.
        ''' </summary>
        Public Property ColumnCount As Integer
            Get
                Return Columns.List.Count
            End Get
            Set(value As Integer)
                If value < Columns.List.Count Then Columns.List.RemoveRange(value, Columns.List.Count - value)
                While Columns.List.Count < value
                    Columns.List.Add(New Column(Me, Columns.List.Count))
                End While
            End Set
        End Property

        Public Sub RemoveRows(row As Integer, count As Integer)
            Cells.Rows.RemoveRange(row, count)
            Changed(True)
        End Sub

        ' The height that the row's text needs, wrapped to the width of each column whose TextCellType wraps.
        Public Function GetPreferredRowHeight(row As Integer) As Single
            ' Text is measured with the default control font and a fixed 6-pixel margin, not with
            ' the cell's own font and style as Spread measures it.
            Dim height As Single = 20
            For Each col In Columns.List
                If TypeOf col.CellType Is CellType.TextCellType AndAlso col.CellType.WordWrap Then
                    Dim size = TextRenderer.MeasureText(Cells(row, col.Index).Value & "", Control.DefaultFont,
                        New Size(col.Width - 6, 0), TextFormatFlags.WordBreak)
                    height = Math.Max(height, size.Height + 6)
                End If
            Next
            Return height
        End Function

        Public Function GetLastNonEmptyRow(flag As NonEmptyItemFlag) As Integer
            For r = RowCount - 1 To 0 Step -1
                If Cells.Rows(r).Cells.Values.Any(Function(d) d.Value & "" <> "") Then Return r
            Next
            Return -1
        End Function

        ''' <summary>
        ''' Selection is kept only in the shown grid here, so only the first sheet, after EndInit,
        ''' can report a selected cell. In Spread, every sheet keeps its own selection.
        ''' </summary>
        Public Function IsSelected(row As Integer, column As Integer) As Boolean
            Return Owner IsNot Nothing AndAlso Owner.Grid.Rows(row).Cells(column).Selected
        End Function

        Friend Sub Changed(rows As Boolean)
            If Owner IsNot Nothing Then Owner.ShowSheet(rows)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class EditorNotifyEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer

        Public Sub New(row As Integer, column As Integer)
            Me.Row = row : Me.Column = column
        End Sub
    End Class

    Public Class CellClickEventArgs
        Inherits EventArgs
        Public ReadOnly Property Button As MouseButtons
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Public ReadOnly Property ColumnHeader As Boolean

        Public Sub New(button As MouseButtons, row As Integer, column As Integer, columnHeader As Boolean)
            Me.Button = button : Me.Row = row : Me.Column = column : Me.ColumnHeader = columnHeader
        End Sub
    End Class

    Public Class FpSpread
        Inherits Control
        Implements ISupportInitialize

        ''' <summary>
        ''' Every cell of this grid is read-only, so no cell can be typed into. In Spread, a cell
        ''' opens an editor unless it is locked on a protected sheet.
        ''' </summary>
        Friend WithEvents Grid As New SheetGrid With {.Dock = DockStyle.Fill, .VirtualMode = True, .ReadOnly = True,
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False}
        Public ReadOnly Property Sheets As New List(Of SheetView)
        Public Property Skin As DefaultSpreadSkins
        Public Property HorizontalScrollBarPolicy As ScrollBarPolicy
        Public Event ButtonClicked(sender As Object, e As EditorNotifyEventArgs)
        Public Event CellClick(sender As Object, e As CellClickEventArgs)
        ' The cell (column, row) where the left button went down.
        Private pressed As Point

        ' The grid under FpSpread. A right click leaves the selection and the active cell as they are.
        Friend Class SheetGrid
            Inherits DataGridView

            Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
                If e.Button = MouseButtons.Left Then MyBase.OnMouseDown(e)
            End Sub
        End Class

        Public Sub New()
            Controls.Add(Grid)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ' The first sheet's columns become the grid's, each shown as its cell type shows it.
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Sheets(0).Owner = Me
            For Each col In Sheets(0).Columns.List
                Dim gridColumn As DataGridViewColumn
                If TypeOf col.CellType Is CellType.CheckBoxCellType Then
                    gridColumn = New DataGridViewCheckBoxColumn
                ElseIf TypeOf col.CellType Is CellType.ButtonCellType Then
                    gridColumn = New DataGridViewButtonColumn With {.Text = col.CellType.Text, .UseColumnTextForButtonValue = True}
                Else
                    gridColumn = New DataGridViewTextBoxColumn
                    If TypeOf col.CellType Is CellType.TextCellType AndAlso col.CellType.WordWrap Then
                        gridColumn.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                    End If
                End If
                gridColumn.HeaderText = col.Label
                gridColumn.Width = col.Width
                gridColumn.SortMode = DataGridViewColumnSortMode.NotSortable
                Grid.Columns.Add(gridColumn)
            Next
            ShowSheet(True)
        End Sub

        Friend Sub ShowSheet(rows As Boolean)
            ' Only the first sheet is ever shown. Spread shows the active sheet, with tabs for the
            ' others.
            Dim sheet = Sheets(0)
            If rows Then
                Grid.RowCount = sheet.RowCount
                For r = 0 To sheet.RowCount - 1
                    Grid.Rows(r).Height = sheet.Rows(r).Height
                Next
            End If
            Grid.Invalidate()
        End Sub

        Private Sub Grid_CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs) Handles Grid.CellValueNeeded
            Dim value = Sheets(0).Cells(e.RowIndex, e.ColumnIndex).Value
            e.Value = If(TypeOf Grid.Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumn, value = True, value)
        End Sub

        Private Sub Grid_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles Grid.CellFormatting
            If e.RowIndex < 0 Then Exit Sub
            Dim color = Sheets(0).Cells(e.RowIndex, e.ColumnIndex).ForeColor
            If Not color.IsEmpty Then e.CellStyle.ForeColor = color
        End Sub

        Private Sub Grid_CurrentCellChanged(sender As Object, e As EventArgs) Handles Grid.CurrentCellChanged
            If Grid.CurrentCell Is Nothing Then Exit Sub
            Sheets(0).ActiveRowIndex = Grid.CurrentCell.RowIndex
            Sheets(0).ActiveColumnIndex = Grid.CurrentCell.ColumnIndex
        End Sub

        Private Sub Grid_MouseDown(sender As Object, e As MouseEventArgs) Handles Grid.MouseDown
            Dim hit = Grid.HitTest(e.X, e.Y)
            pressed = New Point(hit.ColumnIndex, hit.RowIndex)
        End Sub

        ' Mono's grid selects no block when dragged over: a drag with the left button selects every cell between
        ' the pressed cell and the one under the mouse.
        Private Sub Grid_CellMouseMove(sender As Object, e As DataGridViewCellMouseEventArgs) Handles Grid.CellMouseMove
            If e.Button <> MouseButtons.Left OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse pressed.Y < 0 Then Exit Sub
            For r = 0 To Grid.RowCount - 1
                For c = 0 To Grid.ColumnCount - 1
                    Grid(c, r).Selected = (r - pressed.Y) * (r - e.RowIndex) <= 0 AndAlso (c - pressed.X) * (c - e.ColumnIndex) <= 0
                Next
            Next
        End Sub

        ' A left click, pressed and released on the same cell, ticks or clears an unlocked check box or presses a
        ' button cell; every click is a CellClick. Mono's grid reports a click on the column header only as a
        ' ColumnHeaderMouseClick.
        Private Sub Grid_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles Grid.CellMouseClick, Grid.ColumnHeaderMouseClick
            If e.RowIndex >= 0 AndAlso e.Button = MouseButtons.Left AndAlso pressed = New Point(e.ColumnIndex, e.RowIndex) Then
                Dim col = Sheets(0).Columns.Get(e.ColumnIndex)
                Dim cell = Sheets(0).Cells(e.RowIndex, e.ColumnIndex)
                ' The column's Locked alone blocks the tick here, while Spread honours Locked only
                ' when the sheet's Protect is set. No ButtonClicked follows a tick, though Spread
                ' raises ButtonClicked for a check box cell as well as for a button cell.
                If TypeOf col.CellType Is CellType.CheckBoxCellType AndAlso Not col.Locked Then
                    cell.Value = Not cell.Value = True
                ElseIf TypeOf col.CellType Is CellType.ButtonCellType Then
                    RaiseEvent ButtonClicked(Me, New EditorNotifyEventArgs(e.RowIndex, e.ColumnIndex))
                End If
            End If
            RaiseEvent CellClick(Me, New CellClickEventArgs(e.Button, e.RowIndex, e.ColumnIndex, e.RowIndex < 0))
        End Sub
    End Class
End Namespace
