' Stand-in for the charting library's Chart control (Dundas.Charting.WinControl), which can't be
' had here: the types and members that MainForm uses. It draws its Title and one bar per bound
' point with the point's X label and, where ShowLabelAsValue, its value. The rest only styles the
' chart and is kept as plain properties, not drawn.
Imports System.ComponentModel

Namespace Global.Dundas.Charting.WinControl
    Public Enum BorderSkinStyle
        None
        FrameThin3
    End Enum
    Public Enum LightStyle
        None
        Realistic
    End Enum
    Public Enum DateTimeIntervalType
        Auto
    End Enum
    Public Enum TickMarkStyle
        None
        Inside
    End Enum
    Public Enum LegendDocking
        Top
    End Enum
    Public Enum ChartColorPalette
        None
    End Enum
    Public Enum ChartValueTypes
        Auto
        [Double]
        [DateTime]
    End Enum
    Public Enum ScrollBarButtonStyle
        SmallScroll
    End Enum
    Public Enum GradientType
        None
        Center
        DiagonalLeft
    End Enum

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize
        Public ReadOnly BorderSkin As New BorderSkin
        Public ReadOnly ChartAreas As New ChartAreaCollection
        Public ReadOnly Series As New List(Of Series)
        Public ReadOnly Legend As New Legend
        Public ChartData As String
        Public Palette As ChartColorPalette
        Public Title As String
        Public TitleFont As Font = SystemFonts.DefaultFont

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(Color.White)
            g.DrawString(Title, TitleFont, Brushes.Black, 10, 5)
            If Series.Count = 0 OrElse Series(0).Points.Count = 0 Then Return
            ' Only the first series is drawn, and any later series are ignored, whereas the Dundas
            ' chart draws every series in its collection.
            Dim s As Series = Series(0)
            Dim top As Single = 50, bottom As Single = Height - 40
            Dim max As Double = Math.Max(s.Points.Max(Function(p) p.YValue), 0.000001)
            Dim slot As Single = (Width - 20) / s.Points.Count
            For i As Integer = 0 To s.Points.Count - 1
                Dim p As DataPoint = s.Points(i)
                Dim h As Single = CSng((bottom - top) * Math.Max(p.YValue, 0) / max)
                Dim x As Single = 10 + i * slot
                Using b As New SolidBrush(s.Color)
                    g.FillRectangle(b, x + slot * 0.15F, bottom - h, slot * 0.7F, h)
                End Using
                Dim label As String = If(s.XValueType = ChartValueTypes.DateTime, CDate(p.XValue).ToShortDateString, CStr(p.XValue))
                g.DrawString(label, Font, Brushes.Black, x, bottom + 5)
                If s.ShowLabelAsValue Then g.DrawString(CStr(p.YValue), Font, Brushes.Black, x, bottom - h - 15)
            Next
        End Sub
    End Class

    Public Class ChartAreaCollection
        Inherits List(Of ChartArea)
        Default Public Overloads ReadOnly Property Item(ByVal name As String) As ChartArea
            Get
                Return Find(Function(a) a.Name = name)
            End Get
        End Property
    End Class

    Public Class ChartArea
        Public Name As String
        Public ReadOnly Area3DStyle As New Area3DStyle
        Public ReadOnly AxisX As New Axis, AxisX2 As New Axis, AxisY As New Axis, AxisY2 As New Axis
        Public ReadOnly CursorX As New Cursor
        Public ReadOnly InnerPlotPosition As New ElementPosition, Position As New ElementPosition
        Public BackColor, BackGradientEndColor As Color
        Public BackGradientType As GradientType
        Public ShadowOffset As Integer
    End Class

    Public Class Axis
        Public ReadOnly LabelStyle As New AxisElement, MajorGrid As New AxisElement, MajorTickMark As New AxisElement
        Public ReadOnly ScrollBar As New AxisScrollBar
        Public ReadOnly View As New AxisDataView
        Public Title As String
        Public Interlaced, StartFromZero, LabelsAutoFit As Boolean
    End Class

    ' LabelStyle, MajorGrid and MajorTickMark.
    Public Class AxisElement
        Public Interval, IntervalOffset As Double
        Public IntervalOffsetType, IntervalType As DateTimeIntervalType
        Public Format As String
        Public LineColor As Color
        Public Style As TickMarkStyle
    End Class

    Public Class AxisScrollBar
        Public ButtonColor As Color
        Public Buttons As ScrollBarButtonStyle
        Public Size As Double
    End Class

    Public Class AxisDataView
        Public Position, Size As Double
        Public Sub Zoom(ByVal viewStart As Double, ByVal viewEnd As Double)
            Position = viewStart
            Size = viewEnd - viewStart
        End Sub
    End Class

    Public Class Area3DStyle
        Public Enable3D As Boolean
        Public Light As LightStyle
    End Class

    Public Class Cursor
        Public AutoScroll, UserEnabled, UserSelection As Boolean
        Public LineColor, SelectionColor As Color
    End Class

    Public Class ElementPosition
        Public Auto As Boolean = True
        Public Height, Width, X, Y As Single
    End Class

    Public Class BorderSkin
        Public FrameBackColor, FrameBackGradientEndColor, PageColor As Color
        Public SkinStyle As BorderSkinStyle
    End Class

    Public Class Legend
        Public Docking As LegendDocking
        Public Enabled As Boolean = True
    End Class

    Public Class Series
        Public Name, CustomAttributes As String
        Public ReadOnly Points As New DataPointCollection
        Public BorderColor, BackGradientEndColor As Color
        Public Color As Color = Color.LimeGreen
        Public BackGradientType As GradientType
        Public FontAngle, ShadowOffset As Integer
        Public ShowLabelAsValue As Boolean
        Public XValueType, YValueType As ChartValueTypes
    End Class

    Public Class DataPoint
        Public XValue As Object
        Public YValue As Double
    End Class

    Public Class DataPointCollection
        Inherits List(Of DataPoint)
        ' One point per row of the data source, X and Y from the named fields.
        Public Sub DataBindXY(ByVal xSource As Object, ByVal xField As String, ByVal ySource As Object, ByVal yField As String)
            Dim xs As New List(Of Object), ys As New List(Of Object)
            For Each row As Object In CType(xSource, IEnumerable)
                xs.Add(row(xField))
            Next
            For Each row As Object In CType(ySource, IEnumerable)
                ys.Add(row(yField))
            Next
            For i As Integer = 0 To xs.Count - 1
                Add(New DataPoint With {.XValue = xs(i), .YValue = CDbl(ys(i))})
            Next
        End Sub
    End Class
End Namespace
