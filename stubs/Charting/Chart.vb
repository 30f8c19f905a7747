' Stand-in, not part of the program: Mono's System.Windows.Forms.DataVisualization is an empty
' shell (Chart.BeginInit throws NotImplementedException). This small Chart holds only what
' FormResult uses and draws it as a horizontal bar chart: one bar per row of the bound DataTable,
' its length from the YValueMembers column against AxisY.Maximum, the XValueMember text as its
' label, the axis titles and grid; then it raises PostPaint with the ChartArea.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Data
Imports System.Windows.Forms

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum ChartDashStyle
        NotSet
        Solid
    End Enum

    Public Enum SeriesChartType
        Bar
    End Enum

    Public Class ChartNamedElement
        Public Property Name As String = ""
    End Class

    ''' <summary>
    ''' A list of chart elements that can also be added and found by name.
    ''' </summary>
    Public Class NamedCollection(Of T As {ChartNamedElement, New})
        Inherits Collection(Of T)

        Public Overloads Function Add(Name As String) As T
            Dim Element As New T With {.Name = Name}
            Add(Element)
            Return Element
        End Function

        Default Public Overloads ReadOnly Property Item(Name As String) As T
            Get
                Return Me.First(Function(E) E.Name = Name)
            End Get
        End Property
    End Class

    Public Class Legend
        Inherits ChartNamedElement
    End Class

    Public Class Series
        Inherits ChartNamedElement
        Public Property ChartArea As String = ""
        Public Property Legend As String = ""
        Public Property ChartType As SeriesChartType
        Public Property XValueMember As String = ""
        Public Property YValueMembers As String = ""
        Public Property Color As Color = Color.SteelBlue
        Public Property BorderColor As Color = Color.Empty
        Public Property BorderWidth As Integer = 1
    End Class

    Public Class LabelStyle
        Public Property Font As New Font("Microsoft Sans Serif", 8.0!)
    End Class

    Public Class Grid
        Public Property LineColor As Color = Color.Black
    End Class

    Public Class Axis
        Public Property Title As String = ""
        Public Property TitleFont As New Font("Microsoft Sans Serif", 8.0!)
        Public Property IsReversed As Boolean
        Public Property LabelStyle As New LabelStyle
        Public Property Interval As Double
        Public Property MajorGrid As New Grid
        Public Property Maximum As Double = Double.NaN
        ' Set by the chart at each paint: the values From and To lie at pixels PixelFrom and PixelTo.
        Friend ValueFrom, ValueTo, PixelFrom, PixelTo As Double

        Public Function ValueToPixelPosition(Value As Double) As Double
            Return PixelFrom + (Value - ValueFrom) / (ValueTo - ValueFrom) * (PixelTo - PixelFrom)
        End Function
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Public Property AxisX As New Axis
        Public Property AxisY As New Axis
    End Class

    Public Class ChartGraphics
        Public ReadOnly Property Graphics As Graphics
        Friend Sub New(G As Graphics)
            Graphics = G
        End Sub
    End Class

    Public Class ChartPaintEventArgs
        Inherits EventArgs
        Public ReadOnly Property ChartElement As Object
        Public ReadOnly Property ChartGraphics As ChartGraphics
        Friend Sub New(Element As Object, G As Graphics)
            ChartElement = Element
            ChartGraphics = New ChartGraphics(G)
        End Sub
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property ChartAreas As New NamedCollection(Of ChartArea)
        Public ReadOnly Property Legends As New NamedCollection(Of Legend)
        Public ReadOnly Property Series As New NamedCollection(Of Series)
        Public Property BorderlineColor As Color = Color.Black
        Public Property BorderlineDashStyle As ChartDashStyle
        Public Property BorderlineWidth As Integer = 1
        Public Property DataSource As Object
        Public Event PostPaint As EventHandler(Of ChartPaintEventArgs)

        Public Sub New()
            DoubleBuffered = True
            BackColor = Color.White
        End Sub

        ''' <summary>
        ''' An empty body in this stub, whereas the library's Chart uses BeginInit and EndInit to
        ''' hold off initialising until the designer has set every property.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim G As Graphics = e.Graphics
            Dim B As Integer = If(BorderlineDashStyle = ChartDashStyle.NotSet, 0, BorderlineWidth)
            If B > 0 Then
                Using P As New Pen(BorderlineColor, B)
                    G.DrawRectangle(P, B / 2.0!, B / 2.0!, Width - B, Height - B)
                End Using
            End If
            ' Only the first ChartArea and the first Series are drawn, always as horizontal bars,
            ' and Legends and ChartType are never read; the library draws every series in every
            ' area as its ChartType, with its legend.
            If ChartAreas.Count = 0 Or Series.Count = 0 Then Return
            Dim Area As ChartArea = ChartAreas(0)
            Dim AxX As Axis = Area.AxisX, AxY As Axis = Area.AxisY
            Dim Srs As Series = Series(0)
            Dim Rows As New List(Of DataRow)
            ' Rows are read straight from DataSource at each paint, and only from a DataTable; any
            ' other source draws no bars here, whereas the library also binds views, data sets and
            ' lists.
            If TypeOf DataSource Is DataTable Then Rows = CType(DataSource, DataTable).Rows.Cast(Of DataRow).ToList
            Dim Labels As List(Of String) = Rows.Select(Function(R) CStr(R(Srs.XValueMember))).ToList
            Dim Values As List(Of Double) = Rows.Select(Function(R) CDbl(R(Srs.YValueMembers))).ToList
            ' An unset Maximum becomes the largest value, or at least 1, with no rounding; the
            ' library's automatic scale rounds it up to a round figure.
            Dim Max As Double = If(Double.IsNaN(AxY.Maximum), Math.Max(1, Values.DefaultIfEmpty(0).Max), AxY.Maximum)

            ' Plot area: the X axis title and the row labels at the left, value labels and the Y
            ' axis title below.
            Dim LabelWidth As Single = 0
            For Each L As String In Labels
                LabelWidth = Math.Max(LabelWidth, G.MeasureString(L, AxX.LabelStyle.Font).Width)
            Next
            Dim TitleHeight As Single = AxY.TitleFont.GetHeight(G)
            Dim Plot As New RectangleF(B + 8 + AxX.TitleFont.GetHeight(G) + LabelWidth + 4, B + 10, 0, 0)
            Plot.Width = Width - B - 20 - Plot.X
            Plot.Height = Height - B - 8 - TitleHeight - AxY.LabelStyle.Font.GetHeight(G) - Plot.Y
            If Plot.Width <= 0 Or Plot.Height <= 0 Then Return

            ' The category axis runs down the plot (the first row on top when reversed), the
            ' value axis across it.
            AxX.ValueFrom = 0.5 : AxX.ValueTo = Rows.Count + 0.5
            AxX.PixelFrom = If(AxX.IsReversed, Plot.Top, Plot.Bottom)
            AxX.PixelTo = If(AxX.IsReversed, Plot.Bottom, Plot.Top)
            AxY.ValueFrom = 0 : AxY.ValueTo = Max
            AxY.PixelFrom = Plot.Left : AxY.PixelTo = Plot.Right

            Dim Centre As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Near}
            Dim Right As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
            Using GridPen As New Pen(AxY.MajorGrid.LineColor)
                Dim StepY As Double = If(AxY.Interval > 0, AxY.Interval, Max / 5)
                For V As Double = 0 To Max + StepY / 1000 Step StepY
                    Dim PX As Single = AxY.ValueToPixelPosition(V)
                    G.DrawLine(GridPen, PX, Plot.Top, PX, Plot.Bottom)
                    G.DrawString(V.ToString, AxY.LabelStyle.Font, Brushes.Black, PX, Plot.Bottom + 2, Centre)
                Next
            End Using
            G.DrawString(AxY.Title, AxY.TitleFont, Brushes.Black, (Plot.Left + Plot.Right) / 2, Height - B - 4 - TitleHeight, Centre)

            Dim RowHeight As Single = Plot.Height / Math.Max(1, Rows.Count)
            Using GridPen As New Pen(AxX.MajorGrid.LineColor), Fill As New SolidBrush(Srs.Color)
                For I As Integer = 0 To Rows.Count - 1
                    Dim PY As Single = AxX.ValueToPixelPosition(I + 1)
                    G.DrawLine(GridPen, Plot.Left, PY, Plot.Right, PY)
                    G.DrawString(Labels(I), AxX.LabelStyle.Font, Brushes.Black, Plot.Left - 4, PY, Right)
                    Dim Bar As New RectangleF(Plot.Left, PY - RowHeight * 0.4!, AxY.ValueToPixelPosition(Values(I)) - Plot.Left, RowHeight * 0.8!)
                    G.FillRectangle(Fill, Bar)
                    If Srs.BorderWidth > 0 And Not Srs.BorderColor.IsEmpty Then
                        Using BarPen As New Pen(Srs.BorderColor, Srs.BorderWidth)
                            G.DrawRectangle(BarPen, Bar.X, Bar.Y, Bar.Width, Bar.Height)
                        End Using
                    End If
                Next
            End Using
            G.DrawRectangle(Pens.Black, Plot.X, Plot.Y, Plot.Width, Plot.Height)

            ' The X axis title, turned to read upwards at the left edge.
            Dim State As Drawing2D.GraphicsState = G.Save()
            G.TranslateTransform(B + 4, (Plot.Top + Plot.Bottom) / 2)
            G.RotateTransform(-90)
            G.DrawString(AxX.Title, AxX.TitleFont, Brushes.Black, 0, 0, Centre)
            G.Restore(State)

            ' PostPaint is raised once, with the ChartArea as its element; the library raises it
            ' for the chart itself and for each area and legend too.
            RaiseEvent PostPaint(Me, New ChartPaintEventArgs(Area, G))
        End Sub
    End Class
End Namespace
