'Stand-in for what Mono lacks: the chart control of System.Windows.Forms.DataVisualization (compiled
'into DalleTix in that namespace). Mono's assembly of that name is a stub whose BeginInit, Series.Add,
'HitTest and SaveImage throw, so the simulator and the motion analyzer could not open. This one has
'only the members those two forms use. It draws with GDI+ the titles, one chart area with its axes,
'grid, tick marks, labels and cursors, and the point and line series in their colours (the only
'legend is disabled, so none is drawn); HitTest finds the axis or data point under the mouse, which
'the tooltip shows, and SaveImage writes the drawing to a stream.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO

Namespace Global.System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Point
        FastPoint
        FastLine
    End Enum

    Public Enum ChartElementType
        [Nothing]
        Axis
        TickMarks
        DataPoint
    End Enum

    Public Enum ChartDashStyle
        NotSet
        DashDotDot
    End Enum

    Public Enum BorderSkinStyle
        None
        Sunken
    End Enum

    Public Enum TickMarkStyle
        None
        OutsideArea
        InsideArea
        AcrossAxis
    End Enum

    Public Enum IntervalAutoMode
        FixedCount
        VariableCount
    End Enum

    Public Enum DateTimeIntervalType
        Auto
    End Enum

    'A part of the chart found by name; a change to it draws its chart again
    Public MustInherit Class ChartNamedElement
        Public Property Name As String = ""
        Friend Chart As Chart

        Friend Sub Changed()
            If Chart IsNot Nothing Then Chart.Invalidate()
        End Sub
    End Class

    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits Collection(Of T)
        Private ReadOnly Owner As Chart

        Friend Sub New(ByVal cOwner As Chart)
            Owner = cOwner
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal strName As String) As T
            Get
                ' A name that is not in the collection makes First throw InvalidOperationException
                ' here, while the library's indexer throws ArgumentException.
                Return Me.First(Function(E) E.Name = strName)
            End Get
        End Property

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            ' Names are not checked here, so an element whose name is already in the collection is
            ' added again. The library throws ArgumentException in that case.
            item.Chart = Owner
            MyBase.InsertItem(index, item)
            Owner.Invalidate()
        End Sub
    End Class

    Public Class ElementPosition
        Public Property Auto As Boolean = True
        Public Property X As Single
        Public Property Y As Single
        Public Property Width As Single
        Public Property Height As Single
    End Class

    Public Class Title
        Inherits ChartNamedElement
        Private strText As String = ""
        Public Property Font As Font = New Font("Microsoft Sans Serif", 8)
        Public Property DockingOffset As Integer
        Public ReadOnly Property Position As New ElementPosition

        Public Property Text As String
            Get
                Return strText
            End Get
            Set(ByVal value As String)
                strText = value : Changed()
            End Set
        End Property
    End Class

    Public Class Legend
        Inherits ChartNamedElement
        Public Property Enabled As Boolean = True
    End Class

    Public Class BorderSkin
        Public Property PageColor As Color = Color.White
        Public Property SkinStyle As BorderSkinStyle
    End Class

    Public Class LabelStyle
        Public Property Font As Font = New Font("Microsoft Sans Serif", 8)
        Public Property Interval As Double
    End Class

    Public Class Grid
        Public Property Interval As Double
        Public Property IntervalType As DateTimeIntervalType
    End Class

    Public Class TickMark
        Inherits Grid
        Public Property Enabled As Boolean = True
        Public Property Size As Single = 1
        Public Property TickMarkStyle As TickMarkStyle = TickMarkStyle.OutsideArea
    End Class

    Public Class Cursor
        Private ReadOnly Area As ChartArea
        Private dPosition As Double = Double.NaN
        Public Property LineColor As Color = Color.Red

        Friend Sub New(ByVal A As ChartArea)
            Area = A
        End Sub

        Public Property Position As Double
            Get
                Return dPosition
            End Get
            Set(ByVal value As Double)
                dPosition = value : Area.Changed()
            End Set
        End Property
    End Class

    Public Class Axis
        Private ReadOnly Area As ChartArea
        Private dMaximum As Double = Double.NaN, dMinimum As Double = Double.NaN, dInterval As Double
        Private iaMode As IntervalAutoMode
        Public Property IsLabelAutoFit As Boolean = True
        Public Property LabelAutoFitMaxFontSize As Integer = 10
        Public Property LabelAutoFitMinFontSize As Integer = 6
        Public ReadOnly Property LabelStyle As New LabelStyle
        Public Property LineColor As Color = Color.Black
        Public Property MaximumAutoSize As Single = 75
        Public ReadOnly Property MajorGrid As New Grid
        Public ReadOnly Property MajorTickMark As New TickMark
        Public ReadOnly Property MinorTickMark As New TickMark With {.Enabled = False}
        Friend dFrom, dTo, dStep As Double          'the scale of the last drawing

        Friend Sub New(ByVal A As ChartArea)
            Area = A
        End Sub

        Public Property Maximum As Double
            Get
                Return dMaximum
            End Get
            Set(ByVal value As Double)
                dMaximum = value : Area.Changed()
            End Set
        End Property

        Public Property Minimum As Double
            Get
                Return dMinimum
            End Get
            Set(ByVal value As Double)
                dMinimum = value : Area.Changed()
            End Set
        End Property

        Public Property Interval As Double
            Get
                Return dInterval
            End Get
            Set(ByVal value As Double)
                dInterval = value : Area.Changed()
            End Set
        End Property

        Public Property IntervalAutoMode As IntervalAutoMode
            Get
                Return iaMode
            End Get
            Set(ByVal value As IntervalAutoMode)
                iaMode = value : Area.Changed()
            End Set
        End Property

        'Sets the scale for data from dLo to dHi over iPixels: a Minimum or Maximum that is set stays,
        'an automatic end takes in zero and is rounded out to the interval. The interval is the one set
        'unless it would crowd the axis, else a 1, 2 or 5 step giving about 5 divisions (FixedCount)
        'or one every 50 pixels (VariableCount).
        Friend Sub Scale(ByVal dLo As Double, ByVal dHi As Double, ByVal iPixels As Integer)
            Dim bAutoLo As Boolean = Not bGiven(dMinimum), bAutoHi As Boolean = Not bGiven(dMaximum)
            dLo = If(bAutoLo, Math.Min(dLo, 0), dMinimum)
            dHi = If(bAutoHi, Math.Max(dHi, 0), dMaximum)
            If dHi <= dLo Then dHi = dLo + 1
            Dim iCount As Integer = If(iaMode = IntervalAutoMode.FixedCount, 5, Math.Max(2, iPixels \ 50))
            Dim dRaw As Double = (dHi - dLo) / iCount
            Dim dPow As Double = 10 ^ Math.Floor(Math.Log10(dRaw))
            dStep = If(dInterval > 0 AndAlso (dHi - dLo) / dInterval <= 50, dInterval, dPow * If(dRaw / dPow <= 1, 1, If(dRaw / dPow <= 2, 2, If(dRaw / dPow <= 5, 5, 10))))
            dFrom = If(bAutoLo, Math.Floor(dLo / dStep) * dStep, dLo)
            dTo = If(bAutoHi, Math.Ceiling(dHi / dStep) * dStep, dHi)
        End Sub

        Private Shared Function bGiven(ByVal d As Double) As Boolean
            Return Not (Double.IsNaN(d) OrElse Double.IsInfinity(d))
        End Function

        'An interval that is set (grid, tick marks, labels), or the axis step where it is 0 or too fine
        Friend Function Every(ByVal d As Double) As Double
            Return If(d > 0 AndAlso (dTo - dFrom) / d <= 50, d, dStep)
        End Function

        'The values from dFrom to dTo at multiples of dEvery
        Friend Function Marks(ByVal dEvery As Double) As List(Of Double)
            Dim L As New List(Of Double)
            For k As Long = CLng(Math.Ceiling(dFrom / dEvery - 0.000001)) To CLng(Math.Floor(dTo / dEvery + 0.000001))
                L.Add(k * dEvery)
            Next
            Return L
        End Function

        Friend Function Label(ByVal d As Double) As String
            Return d.ToString("F" & Math.Max(0, CInt(-Math.Floor(Math.Log10(Every(LabelStyle.Interval)) + 0.000001))))
        End Function

        'Pixel of value d between the pixels of dFrom (iLo) and dTo (iHi)
        Friend Function Pixel(ByVal d As Double, ByVal iLo As Integer, ByVal iHi As Integer) As Single
            Return CSng(iLo + (d - dFrom) / (dTo - dFrom) * (iHi - iLo))
        End Function

        Friend Function LabelFont(ByVal fSize As Single) As Font
            Return New Font(LabelStyle.Font.FontFamily, fSize)
        End Function

        Friend ReadOnly Property FontSize As Single
            Get
                ' With auto-fit on, labels always take the largest size here. The library shrinks
                ' them toward LabelAutoFitMinFontSize when they do not fit.
                Return If(IsLabelAutoFit, LabelAutoFitMaxFontSize, LabelStyle.Font.Size)
            End Get
        End Property
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Public ReadOnly Property AxisX As Axis
        Public ReadOnly Property AxisY As Axis
        Public ReadOnly Property CursorX As Cursor
        Public ReadOnly Property CursorY As Cursor
        Public Property IsSameFontSizeForAllAxes As Boolean

        Public Sub New()
            AxisX = New Axis(Me) : AxisY = New Axis(Me)
            CursorX = New Cursor(Me) : CursorY = New Cursor(Me)
        End Sub
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double()

        Public Sub New(ByVal dX As Double, ByVal dY As Double)
            XValue = dX : YValues = {dY}
        End Sub
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)
        Private ReadOnly Owner As Series

        Friend Sub New(ByVal S As Series)
            Owner = S
        End Sub

        ''' <summary>
        ''' This returns nothing, unlike the library's AddXY, which returns the index of the added
        ''' point.
        ''' </summary>
        Public Sub AddXY(ByVal xValue As Double, ByVal yValue As Double)
            Add(New DataPoint(xValue, yValue))
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As DataPoint)
            MyBase.InsertItem(index, item)
            Owner.Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Owner.Changed()
        End Sub
    End Class

    Public Class SmartLabelStyle
        Public Property Enabled As Boolean = True
    End Class

    Public Class Series
        Inherits ChartNamedElement
        ''' <summary>
        ''' Left unset, the chart type is Point here, while the library's Series defaults to Column.
        ''' </summary>
        Private ctType As SeriesChartType
        Public Property ChartArea As String = ""
        ''' <summary>
        ''' The default here is a fixed SteelBlue. The library's Series.Color starts as Color.Empty
        ''' and takes a palette colour when drawn.
        ''' </summary>
        Public Property Color As Color = Color.SteelBlue
        Public Property Font As Font = New Font("Microsoft Sans Serif", 8)
        Public Property IsVisibleInLegend As Boolean = True
        Public Property Legend As String = ""
        Public Property MarkerSize As Integer = 5
        Public Property LabelAngle As Integer
        Public ReadOnly Property SmartLabelStyle As New SmartLabelStyle
        Public Property ToolTip As String = ""
        Public ReadOnly Property Points As DataPointCollection

        Public Sub New()
            Points = New DataPointCollection(Me)
        End Sub

        Public Property ChartType As SeriesChartType
            Get
                Return ctType
            End Get
            Set(ByVal value As SeriesChartType)
                ctType = value : Changed()
            End Set
        End Property
    End Class

    Public Class HitTestResult
        Public Property ChartElementType As ChartElementType
        Public Property Series As Series
        Public Property PointIndex As Integer = -1
    End Class

    Public Class ToolTipEventArgs
        Inherits EventArgs
        Public ReadOnly Property X As Integer
        Public ReadOnly Property Y As Integer
        Public ReadOnly Property HitTestResult As HitTestResult
        Public Property Text As String

        Public Sub New(ByVal iX As Integer, ByVal iY As Integer, ByVal strText As String, ByVal R As HitTestResult)
            X = iX : Y = iY : Text = strText : HitTestResult = R
        End Sub
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property ChartAreas As New ChartNamedElementCollection(Of ChartArea)(Me)
        Public ReadOnly Property Legends As New ChartNamedElementCollection(Of Legend)(Me)
        Public ReadOnly Property Series As New ChartNamedElementCollection(Of Series)(Me)
        Public ReadOnly Property Titles As New ChartNamedElementCollection(Of Title)(Me)
        Public ReadOnly Property BorderSkin As New BorderSkin
        Public Property BorderlineDashStyle As ChartDashStyle
        Public Event GetToolTipText As EventHandler(Of ToolTipEventArgs)
        Private ReadOnly ttChart As New ToolTip With {.ShowAlways = True}
        Private rPlot As Rectangle                  'plot area of the last drawing

        Public Sub New()
            BackColor = Color.White
            DoubleBuffered = True
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            'nothing to hold back: the chart lays itself out each time it is drawn
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Render(e.Graphics)
            MyBase.OnPaint(e)
        End Sub

        'Draws the whole chart and keeps the plot area and the axis scales for HitTest
        Private Sub Render(ByVal g As Graphics)
            Dim rOut As Rectangle = ClientRectangle
            g.Clear(BackColor)
            If BorderSkin.SkinStyle = BorderSkinStyle.Sunken Then
                ControlPaint.DrawBorder3D(g, rOut, Border3DStyle.Sunken)
                rOut.Inflate(-3, -3)
            End If
            If BorderlineDashStyle = ChartDashStyle.DashDotDot Then
                Using P As New Pen(Color.Gray) With {.DashStyle = DashStyle.DashDotDot}
                    g.DrawRectangle(P, rOut.X, rOut.Y, rOut.Width - 1, rOut.Height - 1)
                End Using
                rOut.Inflate(-2, -2)
            End If

            'Titles: placed ones (in percent of the chart) first, then the docked ones stack below them
            Dim sfCentre As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
            Dim fTop As Single = rOut.Top
            For Each T In Titles.OrderBy(Function(E) E.Position.Auto)
                Dim rT As New RectangleF(Width * T.Position.X / 100, Height * T.Position.Y / 100, Width * T.Position.Width / 100, Height * T.Position.Height / 100)
                If T.Position.Auto Then rT = New RectangleF(rOut.Left, fTop + T.DockingOffset, rOut.Width, g.MeasureString(T.Text, T.Font).Height)
                g.DrawString(T.Text, T.Font, Brushes.Black, rT, sfCentre)
                fTop = Math.Max(fTop, rT.Bottom)
            Next
            If ChartAreas.Count = 0 Then Exit Sub

            ' Only the first chart area is drawn, and every series goes into it. Series.ChartArea
            ' is ignored here, unlike the library, which places each series in the area it names.
            Dim A As ChartArea = ChartAreas(0)
            Dim fXSize As Single = A.AxisX.FontSize, fYSize As Single = A.AxisY.FontSize
            If A.IsSameFontSizeForAllAxes Then fXSize = Math.Min(fXSize, fYSize) : fYSize = fXSize
            Dim AllPts = Series.SelectMany(Function(S) S.Points)
            Dim dXLo As Double = If(AllPts.Any, AllPts.Min(Function(P) P.XValue), 0), dXHi As Double = If(AllPts.Any, AllPts.Max(Function(P) P.XValue), 1)
            Dim dYLo As Double = If(AllPts.Any, AllPts.Min(Function(P) P.YValues(0)), 0), dYHi As Double = If(AllPts.Any, AllPts.Max(Function(P) P.YValues(0)), 1)
            Using fX As Font = A.AxisX.LabelFont(fXSize), fY As Font = A.AxisY.LabelFont(fYSize), pGrid As New Pen(Color.LightGray)
                'Room for the labels: the widest Y label on the left, one line of X labels below
                Dim iTick As Integer = 3, fLine As Single = fX.GetHeight(g)
                Dim rArea As Rectangle = Rectangle.FromLTRB(rOut.Left + 4, CInt(fTop + fY.GetHeight(g) / 2 + 2), rOut.Right - 16, rOut.Bottom - CInt(fLine) - iTick - 2)
                A.AxisY.Scale(dYLo, dYHi, rArea.Height)
                Dim fLabelW As Single = A.AxisY.Marks(A.AxisY.Every(A.AxisY.LabelStyle.Interval)).Max(Function(d) g.MeasureString(A.AxisY.Label(d), fY).Width)
                rPlot = Rectangle.FromLTRB(rArea.Left + CInt(fLabelW) + iTick, rArea.Top, rArea.Right, rArea.Bottom)
                If rPlot.Width < 2 Or rPlot.Height < 2 Then Exit Sub
                A.AxisX.Scale(dXLo, dXHi, rPlot.Width)

                For Each d In A.AxisX.Marks(A.AxisX.Every(A.AxisX.MajorGrid.Interval))
                    g.DrawLine(pGrid, PX(A, d), rPlot.Top, PX(A, d), rPlot.Bottom)
                Next
                For Each d In A.AxisY.Marks(A.AxisY.Every(A.AxisY.MajorGrid.Interval))
                    g.DrawLine(pGrid, rPlot.Left, PY(A, d), rPlot.Right, PY(A, d))
                Next

                g.SetClip(Rectangle.Inflate(rPlot, 3, 3))
                For Each S In Series
                    Dim Pts() As PointF = S.Points.Select(Function(P) New PointF(PX(A, P.XValue), PY(A, P.YValues(0)))).ToArray
                    Using B As New SolidBrush(S.Color), P As New Pen(S.Color)
                        If S.ChartType = SeriesChartType.FastLine Then
                            If Pts.Length > 1 Then g.DrawLines(P, Pts)
                        Else
                            Dim fM As Single = Math.Max(1, S.MarkerSize)
                            For Each Pt In Pts
                                If S.ChartType = SeriesChartType.Point Then g.FillEllipse(B, Pt.X - fM / 2, Pt.Y - fM / 2, fM, fM) Else g.FillRectangle(B, Pt.X - fM / 2, Pt.Y - fM / 2, fM, fM)
                            Next
                        End If
                    End Using
                Next
                g.ResetClip()

                'Cursors, then the axes with their tick marks and labels
                If A.CursorX.Position >= A.AxisX.dFrom And A.CursorX.Position <= A.AxisX.dTo Then
                    Using P As New Pen(A.CursorX.LineColor)
                        g.DrawLine(P, PX(A, A.CursorX.Position), rPlot.Top, PX(A, A.CursorX.Position), rPlot.Bottom)
                    End Using
                End If
                If A.CursorY.Position >= A.AxisY.dFrom And A.CursorY.Position <= A.AxisY.dTo Then
                    Using P As New Pen(A.CursorY.LineColor)
                        g.DrawLine(P, rPlot.Left, PY(A, A.CursorY.Position), rPlot.Right, PY(A, A.CursorY.Position))
                    End Using
                End If
                Using P As New Pen(A.AxisX.LineColor)
                    g.DrawLine(P, rPlot.Left, rPlot.Bottom, rPlot.Right, rPlot.Bottom)
                    DrawTicks(g, P, A.AxisX, A.AxisX.MajorTickMark, 1, Function(d) PX(A, d), rPlot.Bottom, True)
                    DrawTicks(g, P, A.AxisX, A.AxisX.MinorTickMark, 5, Function(d) PX(A, d), rPlot.Bottom, True)
                End Using
                Using P As New Pen(A.AxisY.LineColor)
                    g.DrawLine(P, rPlot.Left, rPlot.Top, rPlot.Left, rPlot.Bottom)
                    DrawTicks(g, P, A.AxisY, A.AxisY.MajorTickMark, 1, Function(d) PY(A, d), rPlot.Left, False)
                    DrawTicks(g, P, A.AxisY, A.AxisY.MinorTickMark, 5, Function(d) PY(A, d), rPlot.Left, False)
                End Using
                'A label that would run into the one before it is left out
                Dim sfRight As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
                Dim fFree As Single = Single.MinValue
                For Each d In A.AxisX.Marks(A.AxisX.Every(A.AxisX.LabelStyle.Interval))
                    Dim fW As Single = g.MeasureString(A.AxisX.Label(d), fX).Width
                    If PX(A, d) - fW / 2 >= fFree Then g.DrawString(A.AxisX.Label(d), fX, Brushes.Black, PX(A, d), rPlot.Bottom + iTick + fLine / 2, sfCentre) : fFree = PX(A, d) + fW / 2
                Next
                fFree = Single.MaxValue
                For Each d In A.AxisY.Marks(A.AxisY.Every(A.AxisY.LabelStyle.Interval))
                    If PY(A, d) + fY.GetHeight(g) / 2 <= fFree Then g.DrawString(A.AxisY.Label(d), fY, Brushes.Black, rPlot.Left - iTick, PY(A, d), sfRight) : fFree = PY(A, d) - fY.GetHeight(g) / 2
                Next
            End Using
        End Sub

        'Tick marks of one kind along an axis line at iAt; minor ones (iDiv 5) are half as long
        Private Sub DrawTicks(ByVal g As Graphics, ByVal P As Pen, ByVal X As Axis, ByVal T As TickMark, ByVal iDiv As Integer, ByVal Pos As Func(Of Double, Single), ByVal iAt As Integer, ByVal bHorizontal As Boolean)
            If Not T.Enabled Or T.TickMarkStyle = TickMarkStyle.None Then Exit Sub
            Dim fLen As Single = Math.Max(2, T.Size * rPlot.Height / 50) / iDiv
            Dim fOut As Single = If(T.TickMarkStyle = TickMarkStyle.InsideArea, 0, fLen), fIn As Single = If(T.TickMarkStyle = TickMarkStyle.OutsideArea, 0, fLen)
            For Each d In X.Marks(X.Every(T.Interval) / iDiv)
                If bHorizontal Then g.DrawLine(P, Pos(d), iAt - fIn, Pos(d), iAt + fOut) Else g.DrawLine(P, iAt - fOut, Pos(d), iAt + fIn, Pos(d))
            Next
        End Sub

        Private Function PX(ByVal A As ChartArea, ByVal d As Double) As Single
            Return A.AxisX.Pixel(d, rPlot.Left, rPlot.Right)
        End Function

        Private Function PY(ByVal A As ChartArea, ByVal d As Double) As Single
            Return A.AxisY.Pixel(d, rPlot.Bottom, rPlot.Top)
        End Function

        Public Function HitTest(ByVal x As Integer, ByVal y As Integer) As HitTestResult
            Return HitTest(x, y, ChartElementType.Nothing)
        End Function

        'What lies at x, y: an axis line (drawn over the series) or else the nearest data point within
        'its marker; requestedElement Axis or DataPoint looks for that kind only
        Public Function HitTest(ByVal x As Integer, ByVal y As Integer, ByVal requestedElement As ChartElementType) As HitTestResult
            ' Only axis lines and data points are found. Over a title, grid line, label or the
            ' empty plot area the type stays Nothing, where the library reports Title, Gridlines,
            ' AxisLabels or PlottingArea.
            Dim R As New HitTestResult
            Using B As New Bitmap(Math.Max(1, Width), Math.Max(1, Height)), g As Graphics = Graphics.FromImage(B)
                Render(g)
            End Using
            If ChartAreas.Count = 0 Then Return R
            Dim A As ChartArea = ChartAreas(0)
            If requestedElement <> ChartElementType.DataPoint AndAlso ((Math.Abs(y - rPlot.Bottom) <= 2 And x >= rPlot.Left - 2 And x <= rPlot.Right) Or (Math.Abs(x - rPlot.Left) <= 2 And y >= rPlot.Top And y <= rPlot.Bottom + 2)) Then
                R.ChartElementType = ChartElementType.Axis
                Return R
            End If
            If requestedElement = ChartElementType.Axis Then Return R
            Dim fBest As Single = Single.MaxValue
            For Each S In Series
                For i As Integer = 0 To S.Points.Count - 1
                    Dim fD As Single = Math.Max(Math.Abs(PX(A, S.Points(i).XValue) - x), Math.Abs(PY(A, S.Points(i).YValues(0)) - y))
                    If fD <= Math.Max(3, S.MarkerSize) And fD <= fBest Then
                        fBest = fD
                        R.ChartElementType = ChartElementType.DataPoint : R.Series = S : R.PointIndex = i
                    End If
                Next
            Next
            Return R
        End Function

        'The tooltip: a data point shows its series' ToolTip with #VALX and #VAL put in; the
        'GetToolTipText handler may change the text
        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim R As HitTestResult = HitTest(e.X, e.Y)
            Dim strText As String = ""
            If R.ChartElementType = ChartElementType.DataPoint Then
                Dim P As DataPoint = R.Series.Points(R.PointIndex)
                ' Only #VALX and #VAL are replaced here, with plain ToString. The library also
                ' knows keywords such as #SERIESNAME and format strings such as #VALX{N2}.
                strText = R.Series.ToolTip.Replace("#VALX", P.XValue.ToString).Replace("#VAL", P.YValues(0).ToString)
            End If
            Dim TE As New ToolTipEventArgs(e.X, e.Y, strText, R)
            RaiseEvent GetToolTipText(Me, TE)
            If TE.Text <> ttChart.GetToolTip(Me) Then ttChart.SetToolTip(Me, TE.Text)
        End Sub

        Public Sub SaveImage(ByVal imageStream As Stream, ByVal format As ImageFormat)
            Using B As New Bitmap(Math.Max(1, Width), Math.Max(1, Height))
                Using g As Graphics = Graphics.FromImage(B)
                    Render(g)
                End Using
                B.Save(imageStream, format)
            End Using
        End Sub
    End Class
End Namespace
