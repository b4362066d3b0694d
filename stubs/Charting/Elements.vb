' Stands in for the .NET Framework chart control (System.Windows.Forms.DataVisualization), which
' Mono ships as a shell that throws NotImplementedException. This file holds what the program sets
' on a chart: areas, axes, series and points, titles, legends, annotations and the enums; Chart.vb
' draws them.
Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum ChartElementType
        [Nothing]
        DataPoint
        Title
    End Enum
    ''' <summary>
    ''' Only Bar and Column exist here, with the real enum's numbers; the real enum has many more
    ''' types, such as Line and Pie.
    ''' </summary>
    Public Enum SeriesChartType
        Bar = 7
        Column = 10
    End Enum
    Public Enum ChartHatchStyle
        None
        DiagonalCross
    End Enum
    Public Enum GradientStyle
        None
        LeftRight
        TopBottom
    End Enum
    Public Enum BorderSkinStyle
        None
    End Enum
    <Flags> Public Enum LabelAutoFitStyles
        None = 0
        DecreaseFont = 2
    End Enum
    Public Enum ChartDashStyle
        Dash = 1
        Solid = 5
    End Enum
    Public Enum LineAnchorCapStyle
        None
    End Enum
    ''' <summary>
    ''' Right (1) and Left (3) of the real enum are missing, and the chart treats any Docking other
    ''' than Bottom as Top.
    ''' </summary>
    Public Enum Docking
        Top
        Bottom = 2
    End Enum

    Public MustInherit Class ChartNamedElement
        Public Property Name As String = ""
    End Class

    ''' <summary>Elements found by index or by name; a second element with a used name is refused.
    ''' Changes and lookups by name ask the owning chart for a repaint.</summary>
    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits Collection(Of T)
        Friend Owner As Chart

        Public Overloads Default ReadOnly Property Item(name As String) As T
            Get
                Owner?.Changed()
                For Each el In Me
                    If el.Name = name Then Return el
                Next
                Throw New ArgumentException("No chart element named '" & name & "'.")
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            If item.Name <> "" AndAlso Me.Any(Function(el) el.Name = item.Name) Then
                Throw New ArgumentException("A chart element named '" & item.Name & "' already exists.")
            End If
            MyBase.InsertItem(index, item)
            Owner?.Changed()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            Owner?.Changed()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Owner?.Changed()
        End Sub
    End Class

    Public Class ChartAreaCollection
        Inherits ChartNamedElementCollection(Of ChartArea)
    End Class
    Public Class LegendCollection
        Inherits ChartNamedElementCollection(Of Legend)
    End Class
    Public Class AnnotationCollection
        Inherits ChartNamedElementCollection(Of Annotation)
    End Class

    Public Class SeriesCollection
        Inherits ChartNamedElementCollection(Of Series)
        Public Overloads Sub Add(s As Series)
            MyBase.Add(s)
        End Sub
        Public Overloads Function Add(name As String) As Series
            Dim s As New Series With {.Name = name}
            MyBase.Add(s)
            Return s
        End Function
    End Class

    Public Class TitleCollection
        Inherits ChartNamedElementCollection(Of Title)
        Public Overloads Sub Add(t As Title)
            MyBase.Add(t)
        End Sub
        Public Overloads Function Add(text As String) As Title
            Dim t As New Title(text)
            MyBase.Add(t)
            Return t
        End Function
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Public Property BackColor As Color = Color.Empty
        Public Property AxisX As New Axis
        Public Property AxisY As New Axis
        Public Property Position As New ElementPosition
    End Class

    ''' <summary>Place of a chart area in percent of the chart (the whole chart until set).</summary>
    Public Class ElementPosition
        Public Property X As Single
        Public Property Y As Single
        Public Property Width As Single = 100
        Public Property Height As Single = 100
    End Class

    ''' <summary>Minimum, Maximum and intervals are NaN until set (automatic).</summary>
    Public Class Axis
        Public Property Minimum As Double = Double.NaN
        Public Property Maximum As Double = Double.NaN
        Public Property Interval As Double = Double.NaN
        ''' <summary>
        ''' IsReversed, the minor grid and both tick marks are never read by the chart, while the
        ''' real chart reverses the axis and draws enabled tick marks.
        ''' </summary>
        Public Property IsReversed As Boolean
        Public Property IsLabelAutoFit As Boolean = True
        Public Property LabelAutoFitStyle As LabelAutoFitStyles
        Public Property LineColor As Color = Color.Black
        Public Property MajorGrid As New Grid With {.Enabled = True}
        Public Property MinorGrid As New Grid
        Public Property MajorTickMark As New TickMark With {.Enabled = True}
        Public Property MinorTickMark As New TickMark
        Public Property LabelStyle As New LabelStyle
        ''' <summary>Made afresh by the chart on each paint, before Customize is raised.</summary>
        Public ReadOnly Property CustomLabels As New Collection(Of CustomLabel)
    End Class

    Public Class Grid
        Public Property Enabled As Boolean
        Public Property Interval As Double = Double.NaN
        Public Property LineColor As Color = Color.Black
    End Class
    Public Class TickMark
        Inherits Grid
    End Class

    Public Class LabelStyle
        Public Property ForeColor As Color = Color.Black
        Public Property Font As New Font("Microsoft Sans Serif", 8)
        Public Property Interval As Double = Double.NaN
    End Class

    Public Class CustomLabel
        Public Property Text As String = ""
        ''' <summary>
        ''' Value has no public counterpart; the real CustomLabel is placed by FromPosition and
        ''' ToPosition, which this stub lacks.
        ''' </summary>
        Friend Value As Double
    End Class

    Public Class Legend
        Inherits ChartNamedElement
        Public Property Enabled As Boolean = True
    End Class

    Public Class Series
        Inherits ChartNamedElement
        Private ReadOnly custom As New Dictionary(Of String, String)
        Public Property ChartArea As String = ""
        Public Property Legend As String = ""
        Public Property IsValueShownAsLabel As Boolean
        Public Property ChartType As SeriesChartType = SeriesChartType.Column
        Public Property IsXValueIndexed As Boolean
        Public ReadOnly Property Points As New DataPointCollection
        ''' <summary>
        ''' ShadowColor and ShadowOffset are never drawn, unlike the real chart's series shadow.
        ''' </summary>
        Public Property ShadowColor As Color
        Public Property ShadowOffset As Integer
        ''' <summary>Custom properties such as BarLabelStyle.</summary>
        Public Default Property Item(name As String) As String
            Get
                Dim v As String = Nothing
                Return If(custom.TryGetValue(name, v), v, "")
            End Get
            Set(value As String)
                custom(name) = value
            End Set
        End Property
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)
        Public Function AddXY(xValue As Object, yValue As Object) As Integer
            Add(New DataPoint With {.XValue = CDbl(xValue), .YValue = CDbl(yValue)})
            Return Count - 1
        End Function
    End Class

    Public Class DataPoint
        ''' <summary>
        ''' XValue is never read by the chart, which places points by index as if IsXValueIndexed
        ''' were set; otherwise the real chart positions points by XValue.
        ''' </summary>
        Public Property XValue As Double
        Public Property YValue As Double
        Public Property Color As Color = Color.Empty
        Public Property BackSecondaryColor As Color
        Public Property BackGradientStyle As GradientStyle
        ''' <summary>
        ''' BackHatchStyle is never drawn, while the real chart fills the point with the hatch.
        ''' </summary>
        Public Property BackHatchStyle As ChartHatchStyle
        Public Property Tag As Object
        Public Property Font As Font
        ''' <summary>"\n" written as two characters stands for a line break.</summary>
        Public Property Label As String = ""
        Public Property LabelForeColor As Color = Color.Black
        Public Property LabelBackColor As Color = Color.Empty
        Public Property AxisLabel As String = ""
    End Class

    Public Class Title
        Inherits ChartNamedElement
        Public Sub New()
        End Sub
        Public Sub New(text As String)
            Me.Text = text
        End Sub
        Public Property Text As String = ""
        Public Property Font As New Font("Microsoft Sans Serif", 8)
        Public Property ForeColor As Color = Color.Black
        Public Property BackColor As Color = Color.Empty
        Public Property Docking As Docking = Docking.Top
        ''' <summary>
        ''' DockingOffset is never read, so it does not shift the title as it does in the real
        ''' chart.
        ''' </summary>
        Public Property DockingOffset As Integer
        Public Property Alignment As ContentAlignment = ContentAlignment.MiddleCenter
    End Class

    Public Class BorderSkin
        Public Property SkinStyle As BorderSkinStyle
        Public Property BackColor As Color
    End Class

    ''' <summary>AnchorX/AnchorY are NaN when not set; the chart draws visible lines at their value.</summary>
    Public MustInherit Class Annotation
        Inherits ChartNamedElement
        Public Property Visible As Boolean = True
        Public Property AxisX As Axis
        Public Property AxisY As Axis
        Public Property IsSizeAlwaysRelative As Boolean = True
        Public Property ClipToChartArea As String = ""
        Public Property Width As Double = Double.NaN
        Public Property LineWidth As Integer = 1
        Public Property LineDashStyle As ChartDashStyle = ChartDashStyle.Solid
        Public Property LineColor As Color = Color.Black
        Public Property AnchorX As Double = Double.NaN
        Public Property AnchorY As Double = Double.NaN
    End Class

    Public Class LineAnnotation
        Inherits Annotation
        Public Property StartCap As LineAnchorCapStyle
        Public Property EndCap As LineAnchorCapStyle
        Public Property IsInfinitive As Boolean
    End Class
    Public Class HorizontalLineAnnotation
        Inherits LineAnnotation
    End Class
    Public Class VerticalLineAnnotation
        Inherits LineAnnotation
    End Class
    Public Class TextAnnotation
        Inherits Annotation
        Public Property Text As String = ""
    End Class

    Public Class HitTestResult
        Public Property ChartElementType As ChartElementType = ChartElementType.Nothing
        Public Property PointIndex As Integer = -1
        Public Property [Object] As Object
        Public Property Series As Series
    End Class

    Public Class ToolTipEventArgs
        Inherits EventArgs
        Public Sub New(x As Integer, y As Integer, text As String, result As HitTestResult)
            Me.X = x : Me.Y = y : Me.Text = text : HitTestResult = result
        End Sub
        Public ReadOnly Property X As Integer
        Public ReadOnly Property Y As Integer
        Public Property Text As String
        Public ReadOnly Property HitTestResult As HitTestResult
    End Class

End Namespace
