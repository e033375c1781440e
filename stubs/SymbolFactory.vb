' Stand-in for the SymbolFactoryDotNet and SymbolFactoryNetEngine control libraries, which no
' registry serves: the tank picture (StandardControl), the level cutaway (CutawayControl) and the
' band and style types that the designers set on them.
Imports System.ComponentModel

Namespace SymbolFactoryNetEngine

    Public Enum BackStyleOptions
        bsNormal
        Opaque
        Transparent
        [False]
    End Enum

    Public Enum BandStyleOptions
        bsSolid
        bsHatchDown
        bsHatchNarrow
        bsHatchVert
        bsHatchWide
        Block
        BottomSolid
        CrossHatch
        [Dashed]
        [Dashed2]
        Darker
        Diamond
        [Fade]
        [Fade2]
        Hatch
        Hatch315
        Hatch45
        Highlight
        HighlightText
        Line
        Outline
        Outside
        OutsideFrameHighlight
        Pentagon
        Point
        Rectangle
        Rocket
        Second
        Shaded
        [Solid]
        [Third]
        TopSolid
    End Enum

    Public Enum CutawayBandStyleOptions
        cbsSolid
        cbsHatchBack
        cbsHatchFore
        Bevel
        Block
        CrossHatch
        [Dashed]
        Exclude
        Hatch
        Include
        [Inside]
        [Invisible]
        Lens
        None
        Outline
        Outside
        Point
        Second
        ShadedText
        [Solid]
        Text
    End Enum

    ''' <summary>An alarm band of a StandardControl, kept as the designer sets it.</summary>
    Public Class Band
        Public Sub New(ByVal lowValue As Double, ByVal highValue As Double, ByVal blink As Boolean, ByVal style As BandStyleOptions, ByVal color As Color, ByVal name As String)
            Me.LowValue = lowValue : Me.HighValue = highValue : Me.Blink = blink
            Me.Style = style : Me.Color = color : Me.Name = name
        End Sub
        Public ReadOnly Property LowValue As Double
        Public ReadOnly Property HighValue As Double
        Public ReadOnly Property Blink As Boolean
        Public ReadOnly Property Style As BandStyleOptions
        Public ReadOnly Property Color As Color
        Public ReadOnly Property Name As String
    End Class

    ''' <summary>An alarm band of a CutawayControl, kept as the designer sets it.</summary>
    Public Class CutawayBands
        Public Sub New(ByVal lowValue As Double, ByVal highValue As Double, ByVal blink As Boolean, ByVal style As CutawayBandStyleOptions, ByVal color As Color, ByVal name As String)
            Me.LowValue = lowValue : Me.HighValue = highValue : Me.Blink = blink
            Me.Style = style : Me.Color = color : Me.Name = name
        End Sub
        Public ReadOnly Property LowValue As Double
        Public ReadOnly Property HighValue As Double
        Public ReadOnly Property Blink As Boolean
        Public ReadOnly Property Style As CutawayBandStyleOptions
        Public ReadOnly Property Color As Color
        Public ReadOnly Property Name As String
    End Class

End Namespace

Namespace SymbolFactoryDotNet

    ''' <summary>Design-time data of a symbol, kept as the designer sets it.</summary>
    Public Class DebugClass
        Public Sub New(ByVal data As String)
            Me.Data = data
        End Sub
        Public ReadOnly Property Data As String
    End Class

    ''' <summary>What both symbol controls keep as the designers set it, and their painting set-up.</summary>
    Public MustInherit Class SymbolControl(Of TBand)
        Inherits Control
        Implements ISupportInitialize

        Private _fillColor As Color = Color.Blue

        Protected Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint, True)
        End Sub

        Public ReadOnly Property BandsCollection As New List(Of TBand)
        Public Property DebugData As DebugClass
        Public Property SymbolHandle As Long
        Public Property Category As String
        Public Property BlinkColor As Color
        Public Property BackStyle As SymbolFactoryNetEngine.BackStyleOptions
        Public Property AnalogValue1 As Double
        Public Property AnalogIntValue1 As Short

        Public Property FillColor As Color
            Get
                Return _fillColor
            End Get
            Set(ByVal value As Color)
                _fillColor = value
                Invalidate()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub
    End Class

    ''' <summary>The tank picture: a vertical vessel drawn with FillColor on BackColor.</summary>
    Public Class StandardControl
        Inherits SymbolControl(Of SymbolFactoryNetEngine.Band)

        Public Sub New()
            SetStyle(ControlStyles.StandardClick Or ControlStyles.StandardDoubleClick, True)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim w As Integer = Math.Max(ClientSize.Width - 1, 2)
            Dim h As Integer = Math.Max(ClientSize.Height - 1, 2)
            Dim cap As Integer = Math.Max(h \ 8, 1)
            Using brush As New SolidBrush(FillColor), pen As New Pen(Color.Black)
                e.Graphics.FillRectangle(brush, 0, cap \ 2, w, h - cap)
                e.Graphics.FillEllipse(brush, 0, h - cap, w, cap)
                e.Graphics.FillEllipse(brush, 0, 0, w, cap)
                e.Graphics.DrawEllipse(pen, 0, 0, w, cap)
                e.Graphics.DrawLine(pen, 0, cap \ 2, 0, h - cap \ 2)
                e.Graphics.DrawLine(pen, w, cap \ 2, w, h - cap \ 2)
                e.Graphics.DrawArc(pen, 0, h - cap, w, cap, 0, 180)
            End Using
        End Sub
    End Class

    ''' <summary>The level cutaway: a vessel filled with FillColor up to Level (0 to 100 %) and EmptyColor above it.</summary>
    Public Class CutawayControl
        Inherits SymbolControl(Of SymbolFactoryNetEngine.CutawayBands)

        Private _level As Single
        Private _emptyColor As Color = Color.DimGray

        Public Property Level As Single
            Get
                Return _level
            End Get
            Set(ByVal value As Single)
                _level = value
                Invalidate()
            End Set
        End Property

        Public Property EmptyColor As Color
            Get
                Return _emptyColor
            End Get
            Set(ByVal value As Color)
                _emptyColor = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            ' The filled part, with Level held to 0..100 %.
            Dim filled As Integer = CInt(ClientSize.Height * Math.Min(Math.Max(_level, 0), 100) / 100)
            Using empty As New SolidBrush(EmptyColor), fill As New SolidBrush(FillColor), pen As New Pen(Color.Black)
                e.Graphics.FillRectangle(empty, 0, 0, ClientSize.Width, ClientSize.Height - filled)
                e.Graphics.FillRectangle(fill, 0, ClientSize.Height - filled, ClientSize.Width, filled)
                e.Graphics.DrawRectangle(pen, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
            End Using
        End Sub
    End Class

End Namespace
