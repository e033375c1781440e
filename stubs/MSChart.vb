' Stand-in for the MSChart ActiveX control (AxMSChart20Lib and MSChart20Lib), which is COM and
' is not to be had here: a chart of RowCount rows that holds a text value and a label per row,
' draws the rows as a line and reports the row under a mouse click.
Imports System.ComponentModel

Namespace MSChart20Lib

    Public Enum VtChAxisId
        VtChAxisIdX = 0
    End Enum

    ''' <summary>Where the category axis puts its labels and ticks, in rows.</summary>
    Public Class CategoryScale
        Public Property DivisionsPerLabel As Short = 1
        Public Property DivisionsPerTick As Short = 1
        Public Property LabelTick As Boolean
    End Class

    Public Class Axis
        Public ReadOnly Property CategoryScale As New CategoryScale
    End Class

    Public Class Plot
        Private ReadOnly axes As New Dictionary(Of VtChAxisId, Axis)

        Public Function Axis(ByVal axisId As VtChAxisId) As Axis
            If Not axes.ContainsKey(axisId) Then axes(axisId) = New Axis
            Return axes(axisId)
        End Function
    End Class

End Namespace

Namespace AxMSChart20Lib

    Public Class _DMSChartEvents_PointSelectedEvent
        Public mouseFlags As Short
        Public dataPoint As Short

        Public Sub New(ByVal mouseFlags As Short, ByVal dataPoint As Short)
            Me.mouseFlags = mouseFlags
            Me.dataPoint = dataPoint
        End Sub
    End Class

    Public Class _DMSChartEvents_ChartSelectedEvent
        Public mouseFlags As Short

        Public Sub New(ByVal mouseFlags As Short)
            Me.mouseFlags = mouseFlags
        End Sub
    End Class

    Public Class AxMSChart
        Inherits Control
        Implements ISupportInitialize

        Private Const Margin0 As Integer = 30
        Private ReadOnly values As New List(Of String)
        Private ReadOnly labels As New List(Of String)
        Private _row As Integer = 1

        Public Event PointSelected(ByVal sender As Object, ByVal e As _DMSChartEvents_PointSelectedEvent)
        Public Event ChartSelected(ByVal sender As Object, ByVal e As _DMSChartEvents_ChartSelectedEvent)

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            BackColor = Color.White
            RowCount = 1
        End Sub

        ''' <summary>
        ''' OcxState and DataSource are only stored in this stub and nothing reads them, while the
        ''' ActiveX host keeps the control's saved state in OcxState and MSChart can draw its data
        ''' from a bound DataSource.
        ''' </summary>
        Public Property OcxState As AxHost.State
        Public Property DataSource As Object
        Public ReadOnly Property Plot As New MSChart20Lib.Plot

        Public Property RowCount As Integer
            Get
                Return values.Count
            End Get
            Set(ByVal value As Integer)
                While values.Count < value
                    values.Add("0")
                    labels.Add("")
                End While
                If values.Count > value Then
                    values.RemoveRange(value, values.Count - value)
                    labels.RemoveRange(value, labels.Count - value)
                End If
                Invalidate()
            End Set
        End Property

        ''' <summary>The selected row, from 1 to RowCount.</summary>
        Public Property Row As Integer
            Get
                Return _row
            End Get
            Set(ByVal value As Integer)
                If value < 1 OrElse value > RowCount Then Throw New ArgumentOutOfRangeException("Row")
                _row = value
            End Set
        End Property

        ''' <summary>The value of the selected row, as text; a row never written reads 0.</summary>
        Public Property Data As String
            Get
                Return values(_row - 1)
            End Get
            Set(ByVal value As String)
                values(_row - 1) = value
                Invalidate()
            End Set
        End Property

        Public Property RowLabel As String
            Get
                Return labels(_row - 1)
            End Get
            Set(ByVal value As String)
                labels(_row - 1) = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Empty in this stub, whereas AxHost uses BeginInit and EndInit to bracket the designer's
        ''' setup of the control.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Private ReadOnly Property PlotArea As Rectangle
            Get
                Return New Rectangle(Margin0, 10, Math.Max(ClientSize.Width - Margin0 - 10, 1), Math.Max(ClientSize.Height - Margin0 - 10, 1))
            End Get
        End Property

        ' The x of row r (1-based) across the plot area.
        Private Function RowX(ByVal r As Integer) As Single
            Dim area As Rectangle = PlotArea
            If RowCount <= 1 Then Return area.Left + area.Width / 2.0F
            Return CSng(area.Left + (r - 1) * area.Width / (RowCount - 1))
        End Function

        Private Function Number(ByVal text As String) As Double
            Dim v As Double
            If Double.TryParse(text, Globalization.NumberStyles.Float, Globalization.CultureInfo.CurrentCulture, v) Then Return v
            Return 0
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim area As Rectangle = PlotArea
            Dim top As Double = 1
            For Each v As String In values
                top = Math.Max(top, Number(v))
            Next
            Dim g As Graphics = e.Graphics
            g.DrawRectangle(Pens.Gray, area)
            Dim scale As MSChart20Lib.CategoryScale = Plot.Axis(MSChart20Lib.VtChAxisId.VtChAxisIdX).CategoryScale
            Dim points As New List(Of PointF)
            For r As Integer = 1 To RowCount
                Dim x As Single = RowX(r)
                If values(r - 1) <> "" Then points.Add(New PointF(x, CSng(area.Bottom - Number(values(r - 1)) / top * area.Height)))
                If scale.DivisionsPerTick > 0 AndAlso (r - 1) Mod scale.DivisionsPerTick = 0 Then g.DrawLine(Pens.Gray, x, area.Bottom, x, area.Bottom + 4)
                If scale.LabelTick AndAlso scale.DivisionsPerLabel > 0 AndAlso (r - 1) Mod scale.DivisionsPerLabel = 0 AndAlso labels(r - 1) <> "" Then
                    g.DrawString(labels(r - 1), Font, Brushes.Black, x, area.Bottom + 5)
                End If
            Next
            g.DrawString(top.ToString("0.##"), Font, Brushes.Black, 0, area.Top)
            If points.Count = 1 Then
                g.FillEllipse(Brushes.Blue, points(0).X - 3, points(0).Y - 3, 6, 6)
            ElseIf points.Count > 1 Then
                g.DrawLines(Pens.Blue, points.ToArray())
            End If
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            ' The row whose x lies nearest the pointer.
            Dim area As Rectangle = PlotArea
            Dim point As Integer = 1
            If RowCount > 1 Then point = CInt(Math.Round((e.X - area.Left) * (RowCount - 1) / area.Width)) + 1
            point = Math.Min(Math.Max(point, 1), Math.Max(RowCount, 1))
            ' MouseButtons.Left is 0x100000, so shifting right by 20 gives 1 for left, 2 for right
            ' and 4 for middle; no modifier-key bits are ever added.
            Dim flags As Short = CShort(CInt(e.Button) >> 20)
            RaiseEvent ChartSelected(Me, New _DMSChartEvents_ChartSelectedEvent(flags))
            ' Any click on the control raises this event with the nearest row as the point, while
            ' the real MSChart raises PointSelected only when the user selects a data point.
            RaiseEvent PointSelected(Me, New _DMSChartEvents_PointSelectedEvent(flags, CShort(point)))
        End Sub

    End Class

End Namespace
