' This project's replacement for the elements of System.Windows.Forms.DataVisualization.Charting (areas, axes,
' series, points, legends, titles): only the members the project sets or reads; Chart.vb draws them.
Imports System.Collections.ObjectModel

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Class ChartNamedElement
        Public Property Name As String = ""
    End Class

    ' A name is unique in its collection, and looks an element up.
    Public Class ChartNamedElementCollection(Of T As {ChartNamedElement, New})
        Inherits Collection(Of T)

        Public Overloads Function Add(name As String) As T
            Dim el As New T
            el.Name = name
            Add(el)
            Return el
        End Function

        Default Public Overloads ReadOnly Property Item(name As String) As T
            Get
                ' An unknown name makes First throw InvalidOperationException here, while the
                ' library's name indexer throws ArgumentException.
                Return Me.First(Function(el) el.Name = name)
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            If Me.Any(Function(el) el.Name = item.Name) Then Throw New ArgumentException("Numele " & item.Name & " exista deja.")
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
        Public ReadOnly Property CursorX As New Cursor
        Public ReadOnly Property CursorY As New Cursor
        Public ReadOnly Property Area3DStyle As New ChartArea3DStyle
        Public Property BackColor As Color = Color.Empty
        Public Property BorderColor As Color = Color.Black
        Public Property BorderDashStyle As ChartDashStyle
        Public Property BorderWidth As Integer = 1
        Public Property ShadowOffset As Integer
    End Class

    Public Class ChartArea3DStyle
        Public Property Enable3D As Boolean
    End Class

    Public Class Cursor
        Public Property IntervalType As DateTimeIntervalType
        Public Property IsUserEnabled As Boolean
        Public Property IsUserSelectionEnabled As Boolean
    End Class

    Public Class Axis
        Public ReadOnly Property MajorGrid As New Grid
        Public ReadOnly Property MajorTickMark As New TickMark
        Public ReadOnly Property MinorTickMark As New TickMark With {.Enabled = False}
        Public ReadOnly Property ScaleBreakStyle As New AxisScaleBreakStyle
        Public ReadOnly Property ScaleView As New AxisScaleView
        Public ReadOnly Property ScrollBar As New AxisScrollBar
        Public Property LabelStyle As New LabelStyle
        Public Property IsLabelAutoFit As Boolean = True
        Public Property LineColor As Color = Color.Black
        Public Property Minimum As Double = Double.NaN
        Public Property Maximum As Double = Double.NaN
        Public Property Crossing As Double
        Public Property IsStartedFromZero As Boolean = True
    End Class

    Public Class Grid
        Public Property Enabled As Boolean = True
        Public Property LineColor As Color = Color.Black
        Public Property LineDashStyle As ChartDashStyle = ChartDashStyle.Solid
        Public Property Interval As Double
        Public Property IntervalType As DateTimeIntervalType
    End Class

    Public Class TickMark
        Inherits Grid
        Public Property TickMarkStyle As TickMarkStyle = TickMarkStyle.OutsideArea
    End Class

    Public Class LabelStyle
        Public Property Format As String = ""
        Public Property Interval As Double
    End Class

    Public Class AxisScaleBreakStyle
        Public Property LineDashStyle As ChartDashStyle
        Public Property MaxNumberOfBreaks As Integer
    End Class

    Public Class AxisScaleView
        Public Property SmallScrollMinSize As Double
        Public Property SmallScrollMinSizeType As DateTimeIntervalType
        Public Property SmallScrollSize As Double
        Public Property SmallScrollSizeType As DateTimeIntervalType
        Public Property Zoomable As Boolean = True
    End Class

    Public Class AxisScrollBar
        Public Property ButtonColor As Color
        Public Property Size As Double
    End Class

    Public Class Series
        Inherits ChartNamedElement
        Public ReadOnly Property Points As New DataPointCollection With {.Serie = Me}
        Public Property ChartArea As String = ""
        Public Property Legend As String = ""
        Public Property ChartType As SeriesChartType
        Public Property XValueType As ChartValueType
        Public Property BorderWidth As Integer = 1
        Public Property ShadowOffset As Integer
        Public Property IsXValueIndexed As Boolean

        ' Custom attributes such as "PolarDrawingStyle": the drawing does not use them.
        Default Public WriteOnly Property Item(name As String) As String
            Set(value As String)
            End Set
        End Property
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double()
        Public Property Label As String = ""
        Public Property ToolTip As String = ""
        Public Property AxisLabel As String = ""

        Public Sub New(xValue As Double, yValue As Double)
            Me.XValue = xValue
            YValues = {yValue}
        End Sub
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)
        Friend Serie As Series

        Public Function AddXY(xValue As Double, yValue As Double) As Integer
            Add(New DataPoint(xValue, yValue))
            Return Count - 1
        End Function

        ' Copies the values; a Date X makes the series a time series.
        Public Sub DataBindXY(xValue As IEnumerable, ParamArray yValues As IEnumerable())
            ' Only the first Y sequence, yValues(0), is read, and points already in the collection
            ' are kept; the library gives each point a Y value from every sequence passed and
            ' clears the collection before binding.
            Dim ys = yValues(0).Cast(Of Object).ToList
            Dim i As Integer
            For Each x In xValue
                If TypeOf x Is Date Then
                    x = CDate(x).ToOADate
                    If Serie.XValueType = ChartValueType.Auto Then Serie.XValueType = ChartValueType.DateTime
                End If
                AddXY(x, ys(i))
                i += 1
            Next
        End Sub
    End Class

    Public Class Legend
        Inherits ChartNamedElement
        Public ReadOnly Property CellColumns As New Collection(Of LegendCellColumn)
        Public Property BackColor As Color = Color.Empty
        Public Property DockedToChartArea As String = ""
        Public Property HeaderSeparator As LegendSeparatorStyle
        Public Property HeaderSeparatorColor As Color = Color.Black
        Public Property ItemColumnSeparator As LegendSeparatorStyle
        Public Property IsTextAutoFit As Boolean = True
        Public Property AutoFitMinFontSize As Integer = 7
        Public Property ShadowOffset As Integer
        Public Property TitleFont As Font
    End Class

    ' Text takes the keywords #SERIESNAME, #TOTAL, #AVG, #MAX, #MIN, the numbers with an optional {format}.
    Public Class LegendCellColumn
        Inherits ChartNamedElement
        Public Property ColumnType As LegendCellColumnType
        Public Property Text As String = "#SERIESNAME"
        Public Property HeaderText As String = ""
    End Class

    Public Class LegendItem
        Inherits ChartNamedElement
    End Class

    Public Class Title
        Inherits ChartNamedElement
        Public Property Text As String = ""
        Public Property Font As New Font("Microsoft Sans Serif", 8)
        Public Property ForeColor As Color = Color.Black
        Public Property Alignment As ContentAlignment = ContentAlignment.MiddleCenter
        Public Property DockedToChartArea As String = ""
        Public Property TextStyle As TextStyle
    End Class

    Public Class BorderSkin
        Public Property BackColor As Color = Color.Gray
        Public Property SkinStyle As BorderSkinStyle
    End Class

    Public Class HitTestResult
        Public Property ChartElementType As ChartElementType
        Public Property [Object] As Object
    End Class

    Public Enum SeriesChartType
        Column
        FastLine
        Polar
    End Enum

    Public Enum ChartValueType
        Auto
        DateTime
        Time
    End Enum

    Public Enum DateTimeIntervalType
        Auto
        Hours
        Seconds
    End Enum

    Public Enum ChartDashStyle
        NotSet
        Dash
        Solid
    End Enum

    Public Enum TickMarkStyle
        OutsideArea
        InsideArea
        AcrossAxis
    End Enum

    Public Enum LegendSeparatorStyle
        None
        ThickLine
        DotLine
    End Enum

    Public Enum LegendCellColumnType
        Text
        SeriesSymbol
    End Enum

    Public Enum TextStyle
        [Default]
        Shadow
    End Enum

    Public Enum BorderSkinStyle
        None
        FrameThin3
    End Enum

    Public Enum ChartElementType
        [Nothing]
        LegendItem
    End Enum

    Public Enum ChartImageFormat
        Jpeg
        Png
        Bmp
        Tiff
        Gif
        Emf
    End Enum

End Namespace
