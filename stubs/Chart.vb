' Stand-in for the MSChart ActiveX control (AxMSChart20Lib, MSChart20Lib), which cannot be had
' here. It holds only the members that Liquid Dream calls: a grid of labelled values, addressed
' through the current Row and Column (both 1-based), painted plainly as one bar per value with
' its number. It is not a chart renderer.

Namespace MSChart20Lib

    Public Enum VtChChartType
        VtChChartType2dBar
        VtChChartType2dLine
        VtChChartType2dArea
        VtChChartType2dStep
        VtChChartType3dBar
        VtChChartType3dLine
        VtChChartType3dArea
        VtChChartType3dStep
    End Enum

End Namespace

Namespace AxMSChart20Lib

    Public Class _DMSChartEvents_ChartSelectedEvent
    End Class

    Public Class AxMSChart
        Inherits Control

        Public Event ChartSelected(ByVal sender As Object, ByVal e As _DMSChartEvents_ChartSelectedEvent)

        Private Rows, Columns As Integer
        Private ReadOnly RowLabels As New Dictionary(Of Integer, String)
        Private ReadOnly ColumnLabels As New Dictionary(Of Integer, String)
        Private ReadOnly Cells As New Dictionary(Of Point, String)
        Private Kind As MSChart20Lib.VtChChartType

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property Row As Integer
        Public Property Column As Integer

        ''' <summary>Growing keeps every cell and label; shrinking drops those past the new count.</summary>
        Public Property RowCount As Integer
            Get
                Return Rows
            End Get
            Set(ByVal value As Integer)
                Rows = value
                Trim()
            End Set
        End Property

        Public Property ColumnCount As Integer
            Get
                Return Columns
            End Get
            Set(ByVal value As Integer)
                Columns = value
                Trim()
            End Set
        End Property

        Public Property RowLabel As String
            Get
                Return Lookup(RowLabels, Row)
            End Get
            Set(ByVal value As String)
                RowLabels(Row) = value
                Invalidate()
            End Set
        End Property

        Public Property ColumnLabel As String
            Get
                Return Lookup(ColumnLabels, Column)
            End Get
            Set(ByVal value As String)
                ColumnLabels(Column) = value
                Invalidate()
            End Set
        End Property

        Public Property Data As String
            Get
                Return Lookup(Cells, New Point(Column, Row))
            End Get
            Set(ByVal value As String)
                Cells(New Point(Column, Row)) = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Setting the type here only repaints, and OnPaint draws the same horizontal bars for
        ''' every type with the type's name written at the foot, whereas MSChart redraws the data in
        ''' the chosen kind of chart, such as lines, areas or 3D bars.
        ''' </summary>
        Public Property chartType As MSChart20Lib.VtChChartType
            Get
                Return Kind
            End Get
            Set(ByVal value As MSChart20Lib.VtChChartType)
                Kind = value
                Invalidate()
            End Set
        End Property

        Private Shared Function Lookup(Of TKey)(ByVal Table As Dictionary(Of TKey, String), ByVal Key As TKey) As String
            Dim Value As String = Nothing
            If Table.TryGetValue(Key, Value) Then Return Value
            Return ""
        End Function

        Private Sub Trim()
            For Each Key As Integer In RowLabels.Keys.Where(Function(K) K > Rows).ToList()
                RowLabels.Remove(Key)
            Next
            For Each Key As Integer In ColumnLabels.Keys.Where(Function(K) K > Columns).ToList()
                ColumnLabels.Remove(Key)
            Next
            For Each Key As Point In Cells.Keys.Where(Function(K) K.X > Columns Or K.Y > Rows).ToList()
                Cells.Remove(Key)
            Next
            Invalidate()
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            RaiseEvent ChartSelected(Me, New _DMSChartEvents_ChartSelectedEvent)
        End Sub

        ' Each row is a band: its label, then one bar per column, as long as its value is large
        ' next to the largest value, with the column's label and the value written on it.
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim Pen As New SolidBrush(ForeColor)
            Dim Largest As Double = 1
            For Each Value As String In Cells.Values
                Largest = Math.Max(Largest, Val(Value))
            Next
            Dim Line As Integer = Font.Height + 2
            e.Graphics.DrawString(Kind.ToString().Replace("VtChChartType", ""), Font, Pen, 4, Height - Line - 4)
            Dim Y As Integer = 4 + Line * 2
            For R As Integer = 1 To Rows
                e.Graphics.DrawString(Lookup(RowLabels, R), Font, Pen, 4, Y)
                Y += Line
                For C As Integer = 1 To Columns
                    Dim Value As String = Lookup(Cells, New Point(C, R))
                    Dim Length As Integer = CInt((Width - 24) * Val(Value) / Largest)
                    e.Graphics.FillRectangle(SystemBrushes.Highlight, 16, Y, Length, Line - 2)
                    e.Graphics.DrawString(Lookup(ColumnLabels, C) & ": " & Value, Font, Pen, 16, Y)
                    Y += Line
                Next
                Y += Line \ 2
            Next
            Pen.Dispose()
        End Sub
    End Class

End Namespace
