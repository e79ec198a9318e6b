Imports System.Collections.Generic
Imports System.Drawing.Drawing2D
Imports System.IO

''' <summary>
''' Line graph used for the power, frequency and sensitivity plots. Each series is drawn as a line
''' in its colour, scaled to the axes; the X axis runs from Start at the left to Finish at the
''' right, the Y axis from Start at the top to Finish at the bottom. Markers are vertical lines at
''' a position in X axis units and can be dragged. Dragging across the plot elsewhere zooms the X
''' axis to the selected range and raises ZoomEvent; a double-click restores the X axis.
''' </summary>
Public Class PWGraph
    Inherits UserControl

    ''' <summary>
    ''' Start and Finish may run either way: the default Y axis goes from 1 down to 0 so that larger
    ''' values plot higher. Only the size of Tick counts, because DrawAxis always steps from Start
    ''' toward Finish, and a Tick of 0 draws no grid.
    ''' </summary>
    Public Class Axis
        Public Name As String
        Public Start As Single
        Public Finish As Single
        Public Tick As Single
        Public Units As String = ""

        Public Sub New(ByVal name As String, ByVal start As Single, ByVal finish As Single, ByVal tick As Single)
            Me.Name = name
            Me.Start = start
            Me.Finish = finish
            Me.Tick = tick
        End Sub
    End Class

    ''' <summary>
    ''' Position is in X axis units. OnMouseDown picks a marker by its pixel position, and
    ''' OnMouseMove then moves it.
    ''' </summary>
    Public Class Marker
        Public Name As String = ""
        Public Colour As Color = Color.Red
        Public Position As Single
    End Class

    ''' <summary>
    ''' Points are in axis units and are joined in array order, so X values need not rise.
    ''' </summary>
    Public Class Series
        Public Colour As Color
        Public Name As String
        Public Points() As PointF

        ' size is the upper bound, so the series holds size + 1 points.
        Public Sub New(ByVal colour As Color, ByVal size As Long, ByVal name As String)
            Me.Colour = colour
            Me.Name = name
            ' CInt throws OverflowException when size is beyond the Integer range; a size of 100
            ' gives indices 0 to 100.
            ReDim Points(CInt(size))
        End Sub
    End Class

    Public Class TradeMarkText
        Public Text As String = ""
        Public Colour As Color = Color.DarkGray
    End Class

    ''' <summary>
    ''' Raised after a drag zoom or a double-click restore has replaced X_Axis, so handlers read the
    ''' new X_Axis.
    ''' </summary>
    Public Event ZoomEvent As EventHandler

    ''' <summary>
    ''' If this is set while zoomed, Unzoomed still holds the axis from before the zoom, and a
    ''' double-click brings that axis back.
    ''' </summary>
    Public Property X_Axis As New Axis("", 0, 1, 0.1F)
    Public Property Y_Axis As New Axis("", 1, 0, -0.1F)
    Public ReadOnly Property Markers As New List(Of Marker)
    Public ReadOnly Property TradeMark As New TradeMarkText
    ''' <summary>
    ''' When set, each end of a zoom is clamped to at least 0.
    ''' </summary>
    Public Property LimitXScaleToZero As Boolean
    Public Property MarkDarkAxis As Boolean
    Public Property ShowPoints As Boolean

    Private ReadOnly SeriesList As New List(Of Series)
    ''' <summary>
    ''' Captured only on the first zoom, so after nested zooms one double-click goes back to the
    ''' original axis.
    ''' </summary>
    Private Unzoomed As Axis
    ''' <summary>
    ''' -1 means no drag is in progress. Otherwise it is the pixel X where the left button went down
    ''' inside the plot area.
    ''' </summary>
    Private DragFrom As Integer = -1
    Private DragTo As Integer
    ''' <summary>
    ''' The marker being dragged, or Nothing when the drag selects a zoom range.
    ''' </summary>
    Private DragMarker As Marker

    Private WithEvents MenuItemSaveData As New ToolStripMenuItem("Save Data...") With {.Name = "MenuItemSaveData"}
    Private WithEvents MenuItemSaveSeries As New ToolStripMenuItem("Save Series") With {.Name = "MenuItemSaveSeries"}
    Private WithEvents MenuItemFastRender As New ToolStripMenuItem("Fast Render") With {.Name = "MenuItemFastRender", .CheckOnClick = True}

    ''' <summary>
    ''' Double buffering stops flicker while a drag repaints on every move. ResizeRedraw is needed
    ''' because PlotArea depends on ClientSize.
    ''' </summary>
    Public Sub New()
        DoubleBuffered = True
        ResizeRedraw = True
        ContextMenuStrip = New ContextMenuStrip
        ContextMenuStrip.Items.AddRange(New ToolStripItem() {MenuItemSaveData, MenuItemSaveSeries, MenuItemFastRender})
        ' Placeholder so the sub-menu opens; it is filled with the series names as it opens.
        MenuItemSaveSeries.DropDownItems.Add("")
    End Sub

    ''' <summary>
    ''' Nothing is repainted here; the caller must Invalidate.
    ''' </summary>
    Public Sub Add(ByVal s As Series)
        SeriesList.Add(s)
    End Sub

    Public Sub Clear()
        SeriesList.Clear()
    End Sub

    ''' <summary>The plot area inside the margins left for tick labels and axis names.</summary>
    Public ReadOnly Property PlotArea As Rectangle
        Get
            ' The margins are 70 px on the left, 20 at the top, 20 on the right and 40 at the
            ' bottom. For a 400 by 300 client this gives (70, 20, 310, 240). Math.Max keeps both
            ' sizes at least 1, so ToPixel and XValue never divide by a zero width.
            Return New Rectangle(70, 20, Math.Max(ClientSize.Width - 90, 1), Math.Max(ClientSize.Height - 60, 1))
        End Get
    End Property

    ''' <summary>Pixel of a point in axis units.</summary>
    Public Function ToPixel(ByVal p As PointF) As PointF
        Dim r As Rectangle = PlotArea
        ' A linear map, so Start and Finish must differ on each axis. With X 0 to 1 and the area
        ' above, x 0.5 maps to 70 + 0.5 * 310 = 225. On the default Y axis, 1 lands on the top
        ' edge.
        Return New PointF(r.Left + (p.X - X_Axis.Start) / (X_Axis.Finish - X_Axis.Start) * r.Width,
                          r.Top + (p.Y - Y_Axis.Start) / (Y_Axis.Finish - Y_Axis.Start) * r.Height)
    End Function

    Private Function XValue(ByVal px As Integer) As Single
        Dim r As Rectangle = PlotArea
        ' The inverse of ToPixel's X mapping: pixel 225 in the area above gives back 0.5.
        Return X_Axis.Start + (px - r.Left) / CSng(r.Width) * (X_Axis.Finish - X_Axis.Start)
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        Dim r As Rectangle = PlotArea
        g.SmoothingMode = If(MenuItemFastRender.Checked, SmoothingMode.HighSpeed, SmoothingMode.AntiAlias)

        ' The trademark is drawn first so that the grid and the series paint over it.
        Using f As New Font(Font.FontFamily, 20, FontStyle.Bold), b As New SolidBrush(TradeMark.Colour)
            Dim sz As SizeF = g.MeasureString(TradeMark.Text, f)
            g.DrawString(TradeMark.Text, f, b, r.Right - sz.Width - 5, r.Bottom - sz.Height - 5)
        End Using

        DrawAxis(g, X_Axis, True)
        DrawAxis(g, Y_Axis, False)
        g.DrawRectangle(Pens.Black, r)

        ' Labels are drawn before clipping. The clip then cuts series and markers at the plot
        ' border when their values lie outside the axis range.
        g.SetClip(r)
        For Each s As Series In SeriesList
            Dim pts(s.Points.Length - 1) As PointF
            For i As Integer = 0 To pts.Length - 1
                pts(i) = ToPixel(s.Points(i))
            Next
            Using p As New Pen(s.Colour)
                ' DrawLines needs at least two points, so a one-point series appears only when
                ' ShowPoints is set.
                If pts.Length > 1 Then g.DrawLines(p, pts)
                If ShowPoints Then
                    For Each pt As PointF In pts
                        g.DrawRectangle(p, pt.X - 1, pt.Y - 1, 2, 2)
                    Next
                End If
            End Using
        Next
        For Each m As Marker In Markers
            ' Only the X coordinate matters here; Y_Axis.Start is just a value inside the range.
            Dim x As Single = ToPixel(New PointF(m.Position, Y_Axis.Start)).X
            Using p As New Pen(m.Colour), b As New SolidBrush(m.Colour)
                g.DrawLine(p, x, r.Top, x, r.Bottom)
                g.DrawString(m.Name & " " & m.Position.ToString("G4") & " " & X_Axis.Units, Font, b, x + 2, r.Top + 2)
            End Using
        Next
        ' Only a zoom drag is shaded; dragging a marker draws none.
        If DragFrom >= 0 AndAlso DragMarker Is Nothing Then
            Using b As New SolidBrush(Color.FromArgb(60, Color.SteelBlue))
                g.FillRectangle(b, Math.Min(DragFrom, DragTo), r.Top, Math.Abs(DragTo - DragFrom), r.Height)
            End Using
        End If
        g.ResetClip()
    End Sub

    ' Grid lines and labels at Start, Start + Tick, ... up to Finish; the line at zero is dark
    ' when MarkDarkAxis is set.
    Private Sub DrawAxis(ByVal g As Graphics, ByVal a As Axis, ByVal isX As Boolean)
        Dim r As Rectangle = PlotArea
        Dim span As Single = a.Finish - a.Start
        ' A zero Tick or a zero span skips the grid, but the axis name and units are still drawn.
        If a.Tick <> 0 AndAlso span <> 0 Then
            ' The step takes the sign of the span. Y from 1 to 0 with Tick -0.1 or +0.1 steps by
            ' -0.1 either way.
            Dim stepSize As Single = Math.Abs(a.Tick) * Math.Sign(span)
            ' The 0.001 allowance absorbs Single rounding so that Finish gets its line. Span 1
            ' over step 0.1 gives 10, so i runs 0 to 10 and draws 11 lines.
            For i As Integer = 0 To CInt(Math.Floor(span / stepSize + 0.001))
                Dim v As Single = a.Start + i * stepSize
                ' Snaps leftovers such as 1 - 10 * 0.1 to exactly 0, so the label reads 0 and
                ' MarkDarkAxis can match it.
                If Math.Abs(v) < Math.Abs(stepSize) * 0.001 Then v = 0
                Dim pen As Pen = If(MarkDarkAxis AndAlso v = 0, Pens.DimGray, Pens.Gainsboro)
                Dim label As String = v.ToString("G4")
                Dim sz As SizeF = g.MeasureString(label, Font)
                If isX Then
                    Dim x As Single = ToPixel(New PointF(v, Y_Axis.Start)).X
                    g.DrawLine(pen, x, r.Top, x, r.Bottom)
                    g.DrawString(label, Font, Brushes.Black, x - sz.Width / 2, r.Bottom + 2)
                Else
                    Dim y As Single = ToPixel(New PointF(X_Axis.Start, v)).Y
                    g.DrawLine(pen, r.Left, y, r.Right, y)
                    g.DrawString(label, Font, Brushes.Black, r.Left - sz.Width - 2, y - sz.Height / 2)
                End If
            Next
        End If
        If isX Then
            Dim sz As SizeF = g.MeasureString(a.Name, Font)
            g.DrawString(a.Name, Font, Brushes.Black, r.Left + (r.Width - sz.Width) / 2, r.Bottom + 20)
            g.DrawString(a.Units, Font, Brushes.Black, r.Right - g.MeasureString(a.Units, Font).Width, r.Bottom + 20)
        Else
            g.DrawString(a.Units, Font, Brushes.Black, r.Left - g.MeasureString(a.Units, Font).Width - 2, 2)
            Dim sz As SizeF = g.MeasureString(a.Name, Font)
            ' The state is saved and restored so the rotation does not affect later drawing. The
            ' translation puts the name at the left edge, centred on the plot height, reading
            ' bottom to top.
            Dim state As GraphicsState = g.Save()
            g.TranslateTransform(2, r.Top + (r.Height + sz.Width) / 2)
            g.RotateTransform(-90)
            g.DrawString(a.Name, Font, Brushes.Black, 0, 0)
            g.Restore(state)
        End If
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' Returning here leaves DragFrom at -1, so the move and up handlers ignore this press.
        If e.Button <> MouseButtons.Left OrElse Not PlotArea.Contains(e.Location) Then Exit Sub
        ' Find returns the first marker in the list that lies within 3 px. Where markers overlap,
        ' the earlier one is dragged.
        DragMarker = Markers.Find(Function(m) Math.Abs(ToPixel(New PointF(m.Position, Y_Axis.Start)).X - e.X) <= 3)
        DragFrom = e.X
        DragTo = e.X
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If DragFrom < 0 Then Exit Sub
        ' Clamping keeps the zoom range and the marker positions within the axis ends.
        DragTo = Math.Max(PlotArea.Left, Math.Min(PlotArea.Right, e.X))
        If DragMarker IsNot Nothing Then DragMarker.Position = XValue(DragTo)
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        If DragFrom < 0 Then Exit Sub
        Dim lo As Integer = Math.Min(DragFrom, DragTo)
        Dim hi As Integer = Math.Max(DragFrom, DragTo)
        ' A movement of 3 px or less counts as a click, not a zoom: 100 to 103 zooms nothing. The
        ' presses of a double-click therefore do not zoom either.
        Dim zooming As Boolean = DragMarker Is Nothing AndAlso hi - lo > 3
        ' The drag state is cleared before zooming, so repaints and events from here on see no
        ' drag.
        DragFrom = -1
        DragMarker = Nothing
        If zooming Then
            Dim start As Single = XValue(lo)
            Dim finish As Single = XValue(hi)
            If LimitXScaleToZero Then
                start = Math.Max(start, 0)
                finish = Math.Max(finish, 0)
            End If
            If Unzoomed Is Nothing Then Unzoomed = X_Axis
            ' The tick becomes a tenth of the new range, giving ten intervals: a range of 2 to 4
            ' gets a tick of 0.2. The name and units carry over.
            X_Axis = New Axis(X_Axis.Name, start, finish, (finish - start) / 10) With {.Units = X_Axis.Units}
            RaiseEvent ZoomEvent(Me, EventArgs.Empty)
        End If
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
        MyBase.OnMouseDoubleClick(e)
        ' Does nothing unless a zoom is active.
        If Unzoomed Is Nothing Then Exit Sub
        X_Axis = Unzoomed
        Unzoomed = Nothing
        RaiseEvent ZoomEvent(Me, EventArgs.Empty)
        Invalidate()
    End Sub

    ' Writes one line per point: series name, x, y.
    Private Sub SaveSeries(ByVal list As IEnumerable(Of Series))
        Using dlg As New SaveFileDialog With {.Filter = "CSV files (*.csv)|*.csv|All files (*.*)|*.*"}
            If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
            Using w As New StreamWriter(dlg.FileName)
                ' The header row uses the current axis names, so a zoom does not change the
                ' columns.
                w.WriteLine("Series," & X_Axis.Name & "," & Y_Axis.Name)
                ' Series are written one after another, each point in its array order.
                For Each s As Series In list
                    For Each p As PointF In s.Points
                        w.WriteLine(s.Name & "," & p.X & "," & p.Y)
                    Next
                Next
            End Using
        End Using
    End Sub

    Private Sub MenuItemSaveData_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItemSaveData.Click
        SaveSeries(SeriesList)
    End Sub

    ' The sub-menu lists the series by name; choosing one saves it alone.
    Private Sub MenuItemSaveSeries_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItemSaveSeries.DropDownOpening
        ' Rebuilt on every opening, replacing the placeholder, so the list matches SeriesList at
        ' that moment.
        MenuItemSaveSeries.DropDownItems.Clear()
        For Each s As Series In SeriesList
            ' Each menu item's lambda holds its own series, so choosing an item saves only that
            ' one.
            Dim chosen As Series = s
            MenuItemSaveSeries.DropDownItems.Add(s.Name, Nothing, Sub() SaveSeries({chosen}))
        Next
    End Sub

    Private Sub MenuItemFastRender_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItemFastRender.Click
        ' The repaint lets OnPaint pick up the smoothing mode from the check state.
        Invalidate()
    End Sub
End Class
