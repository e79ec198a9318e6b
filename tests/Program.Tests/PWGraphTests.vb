Imports Rendalor.SELDENO
Imports Xunit

''' <summary>
''' Exercises the graph control without showing it: pixels come from ToPixel and PlotArea, drawing
''' is read back through DrawToBitmap, and mouse input is fed through the protected handlers of a
''' subclass.
''' </summary>
Public Class PWGraphTests

    ' A graph set up as frmMain sets up the power graph: 0..0.5 ms across, 20..-90 dBm down.
    Private Shared Function PowerGraph() As DraggedGraph
        Dim g As New DraggedGraph With {.Size = New Size(400, 300), .BackColor = Color.Ivory}
        g.X_Axis = New PWGraph.Axis("Time (milliseconds)", 0.0F, 0.5F, 0.05F)
        ' The step is negative because the axis runs from 20 down to -90; Start maps to the top
        ' edge.
        g.Y_Axis = New PWGraph.Axis("Power (dBm)", 20.0F, -90.0F, -10.0F)
        Return g
    End Function

    <Fact>
    Public Sub PointMapsToThePixelItsAxesGiveWithYStartAtTheTop()
        Dim g As PWGraph = PowerGraph()
        Dim r As Rectangle = g.PlotArea
        Assert.Equal(New PointF(r.Left, r.Top), g.ToPixel(New PointF(0, 20)))
        Assert.Equal(New PointF(r.Right, r.Bottom), g.ToPixel(New PointF(0.5F, -90)))
        ' 0.125 is a quarter of 0 to 0.5, and -35 is 55 below 20, half of the 110 span, so the
        ' pixel lands a quarter across and halfway down, checked to 3 decimal places.
        Dim mid As PointF = g.ToPixel(New PointF(0.125F, -35))
        Assert.Equal(r.Left + r.Width / 4.0F, mid.X, 3)
        Assert.Equal(r.Top + r.Height / 2.0F, mid.Y, 3)
    End Sub

    <Fact>
    Public Sub AddedSeriesIsDrawnInItsColourAndClearRemovesIt()
        Dim g As PWGraph = PowerGraph()
        Dim s As New PWGraph.Series(Color.Red, 1, "packet")
        ' The two points make a horizontal line from 0.1 to 0.4 at -35, so the pixel for 0.25 lies
        ' on it.
        s.Points.SetValue(New PointF(0.1F, -35), 0)
        s.Points.SetValue(New PointF(0.4F, -35), 1)
        g.Add(s)
        Dim at As PointF = g.ToPixel(New PointF(0.25F, -35))
        Assert.True(RedNear(g, at))
        g.Clear()
        Assert.False(RedNear(g, at))
    End Sub

    <Fact>
    Public Sub DragZoomsXAxisAndRaisesZoomEventDoubleClickRestoresMarkerDragMovesMarker()
        Dim g As DraggedGraph = PowerGraph()
        Dim seen As New List(Of PointF)
        ' Each zoom event's new X axis start and finish are stored as the X and Y of one point.
        AddHandler g.ZoomEvent, Sub(sender, e) seen.Add(New PointF(CType(sender, PWGraph).X_Axis.Start, CType(sender, PWGraph).X_Axis.Finish))
        ' The drag ends are whole pixels, so the zoomed range is checked only to 2 decimal places.
        g.Drag(CInt(g.ToPixel(New PointF(0.1F, 0)).X), CInt(g.ToPixel(New PointF(0.3F, 0)).X))
        Assert.Equal(1, seen.Count)
        Assert.Equal(0.1F, seen(0).X, 2)
        Assert.Equal(0.3F, seen(0).Y, 2)
        Assert.Equal("Time (milliseconds)", g.X_Axis.Name)

        g.DoubleClickPlot()
        ' A double-click restores the full 0 to 0.5 range and raises a second zoom event.
        Assert.Equal(New PointF(0, 0.5F), seen(1))

        g.Markers.Add(New PWGraph.Marker With {.Name = "A", .Position = 0.2F})
        ' A press on the marker's pixel moves the marker instead of zooming, so the event count
        ' stays at 2.
        g.Drag(CInt(g.ToPixel(New PointF(0.2F, 0)).X), CInt(g.ToPixel(New PointF(0.4F, 0)).X))
        Assert.Equal(0.4F, g.Markers(0).Position, 2)
        Assert.Equal(2, seen.Count)
    End Sub

    Private Shared Function RedNear(ByVal g As PWGraph, ByVal at As PointF) As Boolean
        Using bmp As New Bitmap(g.Width, g.Height)
            g.DrawToBitmap(bmp, New Rectangle(0, 0, g.Width, g.Height))
            ' Three rows are sampled to allow for rounding of the line's position, and the colour
            ' limits accept red that is blended at the edges.
            For y As Integer = CInt(at.Y) - 1 To CInt(at.Y) + 1
                Dim c As Color = bmp.GetPixel(CInt(at.X), y)
                If c.R > 200 AndAlso c.G < 160 AndAlso c.B < 160 Then Return True
            Next
        End Using
        Return False
    End Function

    ' Sends the mouse events a user's drag and double-click give.
    Private Class DraggedGraph
        Inherits PWGraph

        Public Sub Drag(ByVal fromX As Integer, ByVal toX As Integer)
            ' Ten pixels below the plot's top edge keeps every press inside the plot area.
            Dim y As Integer = PlotArea.Top + 10
            OnMouseDown(New MouseEventArgs(MouseButtons.Left, 1, fromX, y, 0))
            OnMouseMove(New MouseEventArgs(MouseButtons.Left, 0, toX, y, 0))
            OnMouseUp(New MouseEventArgs(MouseButtons.Left, 1, toX, y, 0))
        End Sub

        Public Sub DoubleClickPlot()
            OnMouseDoubleClick(New MouseEventArgs(MouseButtons.Left, 2, PlotArea.Left + 5, PlotArea.Top + 5, 0))
        End Sub
    End Class

End Class
