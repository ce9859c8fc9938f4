' Stand-in for the MSFlexGrid ActiveX control (AxMSFlexGridLib.AxMSFlexGrid) and its control array
' (AxMSFlexGridArray.AxMSFlexGridArray), which this machine lacks: a grid that holds and shows text
' cells, with one fixed (grey) header row and column, as the callers assume.
Imports Microsoft.VisualBasic.Compatibility.VB6

Namespace AxMSFlexGridLib
    Public Class AxMSFlexGrid
        Inherits UserControl
        Implements ISupportInitialize

        Private Const ColWidth As Integer = 64
        Private cells As New List(Of List(Of String))
        Private colours As New Dictionary(Of Point, Color)
        Private rows_ As Integer, cols_ As Integer, row_ As Integer, col_ As Integer

        Public Event DblClick As EventHandler
        Public Event KeyPressEvent As DMSFlexGridEvents_KeyPressEventHandler

        Public Sub New()
            BackColor = Color.White
            BorderStyle = BorderStyle.FixedSingle
            AutoScroll = True
            DoubleBuffered = True
            Rows = 2
            Cols = 2
            row_ = 1
            col_ = 1
        End Sub

        ' The state of the ActiveX control that a designer loads from its resources: not used here.
        Public Property OcxState As AxHost.State

        Public Property Rows As Integer
            Get
                Return rows_
            End Get
            Set(ByVal value As Integer)
                rows_ = value
                Resize(cells, rows_, Function() New List(Of String))
                For Each r As List(Of String) In cells
                    Resize(r, cols_, Function() "")
                Next
                If row_ >= rows_ Then row_ = rows_ - 1
                Relayout()
            End Set
        End Property

        Public Property Cols As Integer
            Get
                Return cols_
            End Get
            Set(ByVal value As Integer)
                cols_ = value
                For Each r As List(Of String) In cells
                    Resize(r, cols_, Function() "")
                Next
                If col_ >= cols_ Then col_ = cols_ - 1
                Relayout()
            End Set
        End Property

        Public Property Row As Integer
            Get
                Return row_
            End Get
            Set(ByVal value As Integer)
                If value < 0 OrElse value >= rows_ Then Throw New ArgumentOutOfRangeException("Row")
                row_ = value
                Invalidate()
            End Set
        End Property

        ' The column count that the designer set was kept in the lost OcxState, so the grid takes
        ' a further column when the code selects it.
        Public Property Col As Integer
            Get
                Return col_
            End Get
            Set(ByVal value As Integer)
                If value < 0 Then Throw New ArgumentOutOfRangeException("Col")
                ' The ActiveX control raises an error for a Col at or past Cols. Here the grid
                ' widens instead, so selecting column 5 of a two-column grid sets Cols to 6 and
                ' adds four empty cells to each row.
                If value >= cols_ Then Cols = value + 1
                col_ = value
                Invalidate()
            End Set
        End Property

        ' The text of the current cell (Row, Col).
        Public Overrides Property Text As String
            Get
                If cells Is Nothing OrElse rows_ = 0 Then Return ""
                Return cells(row_)(col_)
            End Get
            Set(ByVal value As String)
                If cells Is Nothing OrElse rows_ = 0 Then Return
                cells(row_)(col_) = If(value, "")
                Invalidate()
            End Set
        End Property

        Public Property CellBackColor As Color
            Get
                Dim c As Color
                Return If(colours.TryGetValue(New Point(col_, row_), c), c, Color.Empty)
            End Get
            Set(ByVal value As Color)
                colours(New Point(col_, row_)) = value
                Invalidate()
            End Set
        End Property

        ' A picture of the whole grid.
        Public ReadOnly Property Picture As Image
            Get
                Dim bmp As New Bitmap(Math.Max(1, cols_ * ColWidth + 1), Math.Max(1, rows_ * RowHeight + 1))
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                    PaintCells(g, Point.Empty)
                End Using
                Return bmp
            End Get
        End Property

        Private ReadOnly Property RowHeight As Integer
            Get
                Return Font.Height + 4
            End Get
        End Property

        Private Shared Sub Resize(Of T)(ByVal list As List(Of T), ByVal n As Integer, ByVal make As Func(Of T))
            If list.Count > n Then list.RemoveRange(n, list.Count - n)
            While list.Count < n
                list.Add(make())
            End While
        End Sub

        Private Sub Relayout()
            AutoScrollMinSize = New Size(cols_ * ColWidth, rows_ * RowHeight)
            Invalidate()
        End Sub

        Private Sub PaintCells(ByVal g As Graphics, ByVal offset As Point)
            Dim h As Integer = RowHeight
            For r As Integer = 0 To rows_ - 1
                For c As Integer = 0 To cols_ - 1
                    Dim box As New Rectangle(offset.X + c * ColWidth, offset.Y + r * h, ColWidth, h)
                    Dim back As Color
                    ' Row 0 and column 0 are always painted grey, and any CellBackColor stored for
                    ' them is not shown. The ActiveX control takes its fixed rows and columns from
                    ' its FixedRows and FixedCols properties.
                    If r = 0 OrElse c = 0 Then
                        back = SystemColors.Control
                    ElseIf Not colours.TryGetValue(New Point(c, r), back) Then
                        back = BackColor
                    End If
                    Using b As New SolidBrush(back)
                        g.FillRectangle(b, box)
                    End Using
                    g.DrawRectangle(Pens.DarkGray, box)
                    TextRenderer.DrawText(g, cells(r)(c), Font, box, ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
                Next
            Next
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            PaintCells(e.Graphics, AutoScrollPosition)
            If row_ > 0 AndAlso col_ > 0 Then
                ControlPaint.DrawFocusRectangle(e.Graphics, New Rectangle(AutoScrollPosition.X + col_ * ColWidth + 1, AutoScrollPosition.Y + row_ * RowHeight + 1, ColWidth - 2, RowHeight - 2))
            End If
        End Sub

        ' A click selects the cell under the mouse, outside the fixed row and column, and takes the
        ' keyboard.
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            Dim c As Integer = (e.X - AutoScrollPosition.X) \ ColWidth, r As Integer = (e.Y - AutoScrollPosition.Y) \ RowHeight
            If r >= 1 AndAlso r < rows_ AndAlso c >= 1 AndAlso c < cols_ Then
                row_ = r
                col_ = c
                Invalidate()
            End If
            Focus()
            MyBase.OnMouseDown(e)
        End Sub

        ' A key typed into the grid is raised as the control's KeyPressEvent, with the key's code.
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            RaiseEvent KeyPressEvent(Me, New DMSFlexGridEvents_KeyPressEvent(CShort(AscW(e.KeyChar))))
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            RaiseEvent DblClick(Me, e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Delegate Sub DMSFlexGridEvents_KeyPressEventHandler(ByVal sender As Object, ByVal e As DMSFlexGridEvents_KeyPressEvent)

    Public Class DMSFlexGridEvents_KeyPressEvent
        Public keyAscii As Short
        Public Sub New(ByVal keyAscii As Short)
            Me.keyAscii = keyAscii
        End Sub
    End Class
End Namespace

Namespace AxMSFlexGridArray
    Public Class AxMSFlexGridArray
        Inherits BaseControlArray(Of AxMSFlexGridLib.AxMSFlexGrid)
        Public Event DblClick As EventHandler
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Protected Overrides Sub HookUpEvents(ByVal o As AxMSFlexGridLib.AxMSFlexGrid)
            AddHandler o.DblClick, Sub(s, e) RaiseEvent DblClick(s, e)
        End Sub
    End Class
End Namespace
