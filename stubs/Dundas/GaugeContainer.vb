' Stand-in for the Dundas gauge container control (Dundas.Gauges.WinControl.GaugeContainer),
' written from the program's calls: it holds the values and items, paints them plainly with
' GDI+, and lets the user turn a knob with the mouse, raising PointerPositionChange.

Imports System.ComponentModel

Namespace Dundas.Gauges.WinControl

    Public Class GaugeContainer
        Inherits Control
        Implements ISupportInitialize

        Public Event PointerPositionChange As EventHandler(Of PointerPositionChangeArg)

        Public ReadOnly Property Values As NamedCollection(Of InputValue)
        Public ReadOnly Property NumericIndicators As NamedCollection(Of NumericIndicator)
        Public ReadOnly Property CircularGauges As NamedCollection(Of CircularGauge)
        Public ReadOnly Property LinearGauges As NamedCollection(Of LinearGauge)
        Public ReadOnly Property Labels As NamedCollection(Of GaugeLabel)
        Public ReadOnly Property StateIndicators As NamedCollection(Of StateIndicator)
        Public Property BackFrame As New BackFrame
        Public Property AntiAliasing As AntiAliasing = AntiAliasing.All
        Public Property TextAntiAliasingQuality As TextAntiAliasingQuality = TextAntiAliasingQuality.High

        Private dragGauge As CircularGauge

        Public Sub New()
            Values = New NamedCollection(Of InputValue)(Me)
            NumericIndicators = New NamedCollection(Of NumericIndicator)(Me)
            CircularGauges = New NamedCollection(Of CircularGauge)(Me)
            LinearGauges = New NamedCollection(Of LinearGauge)(Me)
            Labels = New NamedCollection(Of GaugeLabel)(Me)
            StateIndicators = New NamedCollection(Of StateIndicator)(Me)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Friend Shared Function ContainerOf(ByVal item As Object) As GaugeContainer
            While TypeOf item Is NamedElement
                item = DirectCast(item, NamedElement).Owner
            End While
            Return TryCast(item, GaugeContainer)
        End Function

        Friend Shared Sub Repaint(ByVal item As Object)
            Dim gauge As GaugeContainer = ContainerOf(item)
            If gauge IsNot Nothing Then gauge.Invalidate()
        End Sub

        ' "Input" or "Input.Calculated"; NaN when empty or not found.
        Friend Function SourceValue(ByVal source As String) As Double
            If String.IsNullOrEmpty(source) Then Return Double.NaN
            Dim parts() As String = source.Split("."c)
            Dim input As InputValue = Values.Find(parts(0))
            If input Is Nothing Then Return Double.NaN
            If parts.Length = 1 Then Return input.Value
            Dim calc As CalculatedValue = input.CalculatedValues.Find(parts(1))
            Return If(calc Is Nothing, Double.NaN, calc.Value)
        End Function

        ' The item's rectangle in pixels: its percentages of the container or of its parent gauge.
        Private Function ItemRect(ByVal item As LayoutItem) As RectangleF
            Dim frame As RectangleF = ClientRectangle
            If item.Parent <> "" AndAlso item.Parent.Contains(".") Then
                Dim parentName As String = item.Parent.Substring(item.Parent.IndexOf("."c) + 1)
                Dim p As LayoutItem = If(item.Parent.StartsWith("Linear", StringComparison.OrdinalIgnoreCase),
                                         DirectCast(LinearGauges.Find(parentName), LayoutItem), CircularGauges.Find(parentName))
                If p IsNot Nothing AndAlso p IsNot item Then frame = ItemRect(p)
            End If
            Return New RectangleF(frame.X + item.Location.X * frame.Width / 100, frame.Y + item.Location.Y * frame.Height / 100,
                                  item.Size.Width * frame.Width / 100, item.Size.Height * frame.Height / 100)
        End Function

        Private Shared Function Pick(ByVal c As Color, ByVal fallback As Color) As Color
            Return If(c.IsEmpty OrElse c.A = 0, fallback, c)
        End Function

        Private Shared Function PointAt(ByVal center As PointF, ByVal radius As Single, ByVal angle As Single) As PointF
            Dim a As Double = angle * Math.PI / 180
            Return New PointF(CSng(center.X + radius * Math.Cos(a)), CSng(center.Y + radius * Math.Sin(a)))
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            If AntiAliasing = AntiAliasing.All OrElse AntiAliasing = AntiAliasing.Graphics Then g.SmoothingMode = SmoothingMode.AntiAlias
            ' Text anti-aliasing here depends only on TextAntiAliasingQuality, so it stays on even
            ' when AntiAliasing is None or Graphics. In Dundas, the AntiAliasing setting also
            ' decides whether text is smoothed.
            If TextAntiAliasingQuality <> TextAntiAliasingQuality.Normal Then g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            Dim client As Rectangle = ClientRectangle
            If Pick(BackFrame.BackColor, Color.Empty) <> Color.Empty Then
                Using b As New SolidBrush(BackFrame.BackColor) : g.FillRectangle(b, client) : End Using
            End If
            Dim edge As Color = Pick(BackFrame.BorderColor, Pick(BackFrame.FrameColor, Color.Empty))
            If edge <> Color.Empty Then
                Using p As New Pen(edge) : g.DrawRectangle(p, 0, 0, client.Width - 1, client.Height - 1) : End Using
            End If

            For Each cg As CircularGauge In CircularGauges
                If cg.Visible Then PaintCircular(g, cg)
            Next
            For Each lg As LinearGauge In LinearGauges
                If lg.Visible Then PaintLinear(g, lg)
            Next
            For Each si As StateIndicator In StateIndicators
                If Not si.Visible Then Continue For
                Dim s As State = si.ActiveState()
                Dim fill As Color = Pick(If(s Is Nothing, si.FillColor, s.FillColor), Color.DimGray)
                Dim r As RectangleF = ItemRect(si)
                Using b As New SolidBrush(fill)
                    If si.IndicatorStyle = StateIndicatorStyle.CircularLed Then g.FillEllipse(b, r) Else g.FillRectangle(b, r)
                End Using
            Next
            Using sf As New StringFormat(StringFormatFlags.NoWrap Or StringFormatFlags.NoClip) With {.LineAlignment = StringAlignment.Center}
                For Each ni As NumericIndicator In NumericIndicators
                    ' This stub draws the whole indicator text with DrawString in DigitColor, and
                    ' DecimalColor, LedDimColor and SeparatorColor are never read. The Dundas
                    ' numeric indicator draws segmented LED-style digits and uses those colours
                    ' for the decimals, the unlit segments and the separators.
                    If ni.Visible Then DrawText(g, ni.DisplayText(), If(ni.Font, Font), ni.DigitColor, ItemRect(ni), sf)
                Next
                For Each lb As GaugeLabel In Labels
                    If lb.Visible Then DrawText(g, lb.Text, If(lb.Font, Font), lb.TextColor, ItemRect(lb), sf)
                Next
            End Using
        End Sub

        Private Shared Sub DrawText(ByVal g As Graphics, ByVal text As String, ByVal f As Font, ByVal c As Color, ByVal r As RectangleF, ByVal sf As StringFormat)
            Using b As New SolidBrush(Pick(c, Color.White))
                g.DrawString(text, f, b, r, sf)
            End Using
        End Sub

        Private Sub PaintCircular(ByVal g As Graphics, ByVal cg As CircularGauge)
            Dim r As RectangleF = ItemRect(cg)
            Dim size As Single = Math.Min(r.Width, r.Height)
            Dim c As New PointF(r.X + r.Width / 2, r.Y + r.Height / 2)
            Dim dial As New RectangleF(c.X - size / 2 + 1, c.Y - size / 2 + 1, size - 2, size - 2)
            Using b As New SolidBrush(Pick(cg.BackFrame.BackColor, Color.Black)) : g.FillEllipse(b, dial) : End Using
            Using p As New Pen(Pick(cg.BackFrame.FrameColor, Color.DimGray), Math.Max(1, size / 40)) : g.DrawEllipse(p, dial) : End Using

            Dim sc As CircularScale = If(cg.Scales.Count > 0, cg.Scales(0), New CircularScale)
            Dim rad As Single = sc.Radius / 100 * size
            For Each rg As CircularRange In cg.Ranges
                Dim a1 As Single = sc.ScreenAngle(rg.StartValue), a2 As Single = sc.ScreenAngle(rg.EndValue)
                Using p As New Pen(Pick(rg.FillColor, Color.DarkGray), Math.Max(1, size / 30))
                    If a2 <> a1 Then g.DrawArc(p, c.X - rad, c.Y - rad, 2 * rad, 2 * rad, a1, a2 - a1)
                End Using
            Next
            For Each s As CircularScale In cg.Scales
                Dim major As Double = s.MajorStep(), span As Double = s.Maximum - s.Minimum
                Dim count As Integer = CInt(Math.Min(500, Math.Floor(Math.Abs(span) / major * 5 + 0.001)))
                Using pMajor As New Pen(Pick(s.MajorTickMark.FillColor, Color.White), Math.Max(1, size / 60)),
                      pMinor As New Pen(Pick(s.MinorTickMark.FillColor, Color.Gray)),
                      fnt As New Font(If(s.LabelStyle.Font, Font).FontFamily, Math.Max(5, size / 14), GraphicsUnit.Pixel),
                      tb As New SolidBrush(Pick(s.LabelStyle.TextColor, Color.White)),
                      sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                    For i As Integer = 0 To count
                        Dim v As Double = s.Minimum + Math.Sign(span) * i * major / 5
                        Dim a As Single = s.ScreenAngle(v)
                        If i Mod 5 = 0 Then
                            g.DrawLine(pMajor, PointAt(c, rad, a), PointAt(c, rad - size * 0.07!, a))
                            Dim lp As PointF = PointAt(c, rad + size * 0.07!, a)
                            g.DrawString(Math.Round(v, 2).ToString(), fnt, tb, lp.X, lp.Y, sf)
                        Else
                            g.DrawLine(pMinor, PointAt(c, rad, a), PointAt(c, rad - size * 0.035!, a))
                        End If
                    Next
                End Using
            Next
            For Each k As Knob In cg.Knobs
                Dim kr As Single = rad * 0.75!, a As Single = sc.ScreenAngle(k.Value)
                Using b As New SolidBrush(Pick(k.FillColor, Color.DimGray)), p As New Pen(Pick(k.CapFillColor, Color.White), Math.Max(2, size / 25))
                    g.FillEllipse(b, c.X - kr, c.Y - kr, 2 * kr, 2 * kr)
                    g.DrawLine(p, PointAt(c, kr * 0.3!, a), PointAt(c, kr * 0.95!, a))
                End Using
            Next
            For Each pt As CircularPointer In cg.Pointers
                Dim a As Single = sc.ScreenAngle(pt.Value)
                Using p As New Pen(Pick(pt.FillColor, Color.White), Math.Max(2, size / 40))
                    g.DrawLine(p, c, PointAt(c, rad * 0.95!, a))
                End Using
                Dim cr As Single = size * 0.05!
                Using b As New SolidBrush(Pick(pt.CapFillColor, Color.Gray)) : g.FillEllipse(b, c.X - cr, c.Y - cr, 2 * cr, 2 * cr) : End Using
            Next
        End Sub

        ' A horizontal (or, when taller than wide, vertical) bar with ticks and a marker per pointer.
        Private Sub PaintLinear(ByVal g As Graphics, ByVal lg As LinearGauge)
            Dim r As RectangleF = ItemRect(lg)
            Dim horizontal As Boolean = r.Width >= r.Height
            Dim len As Single = If(horizontal, r.Width, r.Height) * 0.9!, thick As Single = If(horizontal, r.Height, r.Width)
            Dim start As PointF = If(horizontal, New PointF(r.X + r.Width * 0.05!, r.Y + r.Height / 2), New PointF(r.X + r.Width / 2, r.Bottom - r.Height * 0.05!))
            Dim at = Function(f As Double) If(horizontal, New PointF(start.X + CSng(f) * len, start.Y), New PointF(start.X, start.Y - CSng(f) * len))
            If Pick(lg.BackFrame.BackColor, Color.Empty) <> Color.Empty Then
                Using b As New SolidBrush(lg.BackFrame.BackColor) : g.FillRectangle(b, r) : End Using
            End If
            Dim sc As LinearScale = If(lg.Scales.Count > 0, lg.Scales(0), New LinearScale)
            Using p As New Pen(Pick(sc.MajorTickMark.FillColor, Color.White)), tb As New SolidBrush(Pick(sc.LabelStyle.TextColor, Color.White))
                g.DrawLine(p, at(0), at(1))
                Dim major As Double = sc.MajorStep()
                For v As Double = Math.Min(sc.Minimum, sc.Maximum) To Math.Max(sc.Minimum, sc.Maximum) + major / 1000 Step major
                    Dim q As PointF = at(sc.Fraction(v)), o As Single = thick * 0.2!
                    g.DrawLine(p, q.X, q.Y, q.X + If(horizontal, 0, o), q.Y + If(horizontal, o, 0))
                    g.DrawString(Math.Round(v, 2).ToString(), Font, tb, q.X + If(horizontal, 0, o), q.Y + If(horizontal, o, 0))
                Next
            End Using
            For Each pt As LinearPointer In lg.Pointers
                Dim q As PointF = at(sc.Fraction(pt.Value)), m As Single = Math.Max(3, thick * 0.15!)
                Using b As New SolidBrush(Pick(pt.FillColor, Color.White))
                    g.FillRectangle(b, q.X - m / 2, q.Y - m, m, 2 * m)
                End Using
            Next
        End Sub

        ' Mouse down on a gauge with a knob, and dragging, turn the knob to the pointed angle.
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button <> MouseButtons.Left Then Return
            dragGauge = CircularGauges.FirstOrDefault(Function(cg) cg.Visible AndAlso cg.Knobs.Count > 0 AndAlso ItemRect(cg).Contains(e.Location))
            If dragGauge IsNot Nothing Then TurnKnob(e.Location)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If dragGauge IsNot Nothing AndAlso e.Button = MouseButtons.Left Then TurnKnob(e.Location)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            dragGauge = Nothing
        End Sub

        Private Sub TurnKnob(ByVal pt As Point)
            Dim knob As Knob = dragGauge.Knobs(0)
            Dim sc As CircularScale = If(dragGauge.Scales.Count > 0, dragGauge.Scales(0), New CircularScale)
            Dim r As RectangleF = ItemRect(dragGauge)
            Dim screen As Double = Math.Atan2(pt.Y - (r.Y + r.Height / 2), pt.X - (r.X + r.Width / 2)) * 180 / Math.PI
            ' Degrees past the scale's start, clockwise; a point in the gap goes to the nearer end.
            Dim d As Double = ((screen - 90 - sc.StartAngle) Mod 360 + 720) Mod 360
            If d > sc.SweepAngle Then d = If(d - sc.SweepAngle < 360 - d, sc.SweepAngle, 0)
            Dim v As Double = sc.Minimum + d / sc.SweepAngle * (sc.Maximum - sc.Minimum)
            If knob.SnappingEnabled AndAlso knob.SnappingInterval > 0 Then
                v = sc.Minimum + Math.Round((v - sc.Minimum) / knob.SnappingInterval, MidpointRounding.AwayFromZero) * knob.SnappingInterval
            End If
            v = Math.Max(Math.Min(sc.Minimum, sc.Maximum), Math.Min(Math.Max(sc.Minimum, sc.Maximum), v))
            If v = knob.Value Then Return
            knob.Value = v
            RaiseEvent PointerPositionChange(Me, New PointerPositionChangeArg(v))
        End Sub

    End Class

End Namespace
