Imports cydaTo

''' <summary>
''' Curves 0 and 1 come from A.DT0 and curves 2 and 3 from B.DT0; the time axis is in hours from A's
''' first sample, and B's samples start 300 s later.
''' </summary>
Public Class CommentTests
    ''' <summary>The pixel of point iPt of curve c.</summary>
    Function PixelOf(ByVal pane As GraphPane, ByVal c As CurveItem, ByVal iPt As Integer) As Point
        ' A curve on the right axis has to be transformed against the Y2 scale, or its pixel would
        ' be computed from the left axis's range.
        Dim frame As CoordType = If(c.IsY2Axis, CoordType.AxisXY2Scale, CoordType.AxisXYScale)
        Return Point.Round(pane.GeneralTransform(c.Points(iPt).X, c.Points(iPt).Y, frame))
    End Function

    Function Mouse(ByVal pt As Point, Optional ByVal clicks As Integer = 0) As MouseEventArgs
        Return New MouseEventArgs(MouseButtons.Left, clicks, pt.X, pt.Y, 0)
    End Function

    ''' <summary>Double-clicks point iPt of curve c and saves the comment with the boxes given.</summary>
    Sub Comment(ByVal frm As frmChart, ByVal c As Integer, ByVal iPt As Integer, ByVal text As String, ByVal pt As Boolean, ByVal delta As Boolean)
        Dim pane As GraphPane = frm.zgControl.GraphPane
        Answer(Sub(f)
                   Dim dlg As frmComment = f
                   dlg.cboComment.Text = text
                   dlg.chkPT.Checked = pt
                   dlg.chkDelta.Checked = delta
                   dlg.btnSave.PerformClick()
               End Sub)
        ' Two clicks at the sample's pixel; the queued answer fills frmComment and presses Save
        ' once the dialog's loop is running.
        CallPrivate(frm, "mouse_dblCLK", frm.zgControl, Mouse(PixelOf(pane, pane.CurveList(c), iPt), 2))
    End Sub

    ''' <summary>Moves the mouse over the chart: through MouseMoveEvent, as ZedGraph calls it.</summary>
    Function MoveTo(ByVal frm As frmChart, ByVal pt As Point) As Boolean
        ' Returns the handler's Boolean, which in ZedGraph is True when the handler took the event
        ' for itself.
        Return CallPrivate(frm, "MouseMoveEvent", frm.zgControl, Mouse(pt))
    End Function

    Function TextPixel(ByVal frm As frmChart, ByVal ind As Integer) As Point
        Dim loc As Location = frm.zgControl.GraphPane.GraphObjList(ind).Location
        Dim p As PointF = frm.zgControl.GraphPane.GeneralTransform(loc.X, loc.Y, loc.CoordinateFrame)
        ' Aims 5 pixels above the text's location point.
        Return Point.Round(New PointF(p.X, p.Y - 5))
    End Function

    Function ArrowPixel(ByVal frm As frmChart, ByVal ind As Integer) As Point
        Dim loc As Location = frm.zgControl.GraphPane.GraphObjList(ind).Location
        ' The midpoint of the arrow's two ends is a point on its shaft, away from both the text
        ' and the head.
        Dim p As PointF = frm.zgControl.GraphPane.GeneralTransform((loc.X1 + loc.X2) / 2, (loc.Y1 + loc.Y2) / 2, loc.CoordinateFrame)
        Return Point.Round(p)
    End Function

    <Fact>
    Sub DoubleClickAddsATextAndItsArrowOnThePoint()
        Dim frm As frmChart = TwoFiles()
        ' Curve 0 at sample 3 is A's pressure 100 + 10 × 3 = 130, 30 s after A's first sample at
        ' 1000 s, which the text and tag below show.
        Comment(frm, 0, 3, "Shut in", True, False)
        ' Curve 3 at sample 5 is 5050 − 5000 = 50 s into B, so with only the delta box checked the
        ' text is "00:00:50".
        Comment(frm, 3, 5, "", False, True)
        Dim objs As GraphObjList = frm.zgControl.GraphPane.GraphObjList
        ' The object at index 0 plus one text and one arrow for each of the two comments.
        Assert.Equal(5, objs.Count)
        Dim txt As TextObj = objs(1)
        Assert.Equal("0.3.30", txt.Tag)
        Assert.Equal("Shut in" & vbCrLf & "130.0000 Psig", txt.Text)
        Assert.Equal(CoordType.AxisXYScale, txt.Location.CoordinateFrame)
        ' The arrowhead sits on the sample's value, 130.
        Assert.Equal(130, objs(2).Location.Y2, 4)
        txt = objs(3)
        Assert.Equal("3.4.50", txt.Tag)
        Assert.Equal("00:00:50", txt.Text)
        ' Curve 3 is on the right axis, so its arrow is placed in the Y2 frame and its head shares
        ' the sample's X.
        Assert.Equal(CoordType.AxisXY2Scale, objs(4).Location.CoordinateFrame)
        Assert.Equal(frm.zgControl.GraphPane.CurveList(3).Points(5).X, objs(4).Location.X2, 6)

        ' Cancel adds nothing, nor does a double-click away from every curve.
        Answer(Sub(f) CType(f, frmComment).btnCancel.PerformClick())
        ' Cancel on a sample adds nothing, and a double-click at pixel (1, 1) is near no curve, so
        ' no dialog opens.
        CallPrivate(frm, "mouse_dblCLK", frm.zgControl, Mouse(PixelOf(frm.zgControl.GraphPane, frm.zgControl.GraphPane.CurveList(0), 1), 2))
        CallPrivate(frm, "mouse_dblCLK", frm.zgControl, Mouse(New Point(1, 1), 2))
        Assert.Equal(5, objs.Count)
    End Sub

    <Fact>
    Sub EditChangesTextAndFormatAndDeleteRemovesThePair()
        Dim frm As frmChart = TwoFiles()
        Comment(frm, 0, 3, "Shut in", True, False)
        Comment(frm, 2, 4, "Open", False, False)
        Dim objs As GraphObjList = frm.zgControl.GraphPane.GraphObjList
        ' Resting on the arrow's shaft selects the first pair and shows a hand cursor; EditComment
        ' then acts on that pair.
        Assert.True(MoveTo(frm, ArrowPixel(frm, 2)))
        Assert.Equal(Cursors.Hand, frm.zgControl.Cursor)
        Answer(Sub(f)
                   Dim dlg As frmComment = f
                   Assert.Equal("Shut in", dlg.cboComment.Text)
                   Assert.True(dlg.chkPT.Checked)
                   dlg.cboComment.Text = "Build up"
                   dlg.chkPT.Checked = False
                   dlg.chkDelta.Checked = True
                   dlg.btnSave.PerformClick()
               End Sub)
        CallPrivate(frm, "EditComment")
        Assert.Equal("Build up" & vbCrLf & "00:00:30", CType(objs(1), TextObj).Text)
        ' The tag's middle field follows the boxes chosen: with only the delta box checked, 0.3.30
        ' becomes 0.5.30.
        Assert.Equal("0.5.30", objs(1).Tag)

        ' Delete from the text of the second pair, then from the arrow of the first.
        MoveTo(frm, TextPixel(frm, 3))
        CallPrivate(frm, "DeleteComment")
        ' Deleting from a text removes its arrow too, so objects 3 and 4 go and the first pair
        ' stays.
        Assert.Equal(3, objs.Count)
        Assert.Equal("0.5.30", objs(1).Tag)
        MoveTo(frm, ArrowPixel(frm, 2))
        CallPrivate(frm, "DeleteComment")
        Assert.Equal(1, objs.Count)
        ' Only the object that was there before any comment remains.
        Assert.IsType(Of LineObj)(objs(0))
    End Sub

    ''' <summary>Presses at from, moves to, releases: MouseDownEvent, MouseMoveEvent and MouseUpEvent.</summary>
    Sub Drag(ByVal frm As frmChart, ByVal from As Point, ByVal [to] As Point)
        MoveTo(frm, from)
        ' Both the press and the move must be taken by the chart's handlers, or ZedGraph would pan
        ' or zoom instead.
        Assert.True(CallPrivate(frm, "MouseDownEvent", frm.zgControl, Mouse(from, 1)))
        Assert.True(MoveTo(frm, [to]))
        CallPrivate(frm, "MouseUpEvent", frm.zgControl, Mouse([to], 1))
    End Sub

    <Fact>
    Sub DraggingATextKeepsItsArrowheadAndDraggingAnArrowheadFollowsTheCurve()
        Dim frm As frmChart = TwoFiles()
        Comment(frm, 1, 6, "Hot", False, False)
        Dim pane As GraphPane = frm.zgControl.GraphPane
        Dim head As New PointF(pane.GraphObjList(2).Location.X2, pane.GraphObjList(2).Location.Y2)
        Dim start As Point = TextPixel(frm, 1)
        Dim [to] As New Point(start.X + 80, start.Y + 30)
        Drag(frm, start, [to])
        Dim x, x2, y, y2 As Double
        ' The text is on curve 1's right axis, so its new location is read as X and Y2 of the
        ' release pixel.
        pane.ReverseTransform([to], x, x2, y, y2)
        Assert.Equal(x, pane.GraphObjList(1).Location.X, 6)
        Assert.Equal(y2, pane.GraphObjList(1).Location.Y, 6)
        ' Moving the text leaves the arrowhead on its sample.
        Assert.Equal(head.X, pane.GraphObjList(2).Location.X2, 4)
        Assert.Equal(head.Y, pane.GraphObjList(2).Location.Y2, 4)

        ' Zoomed in so that the arrowhead is off the chart, its arrow is taken and stays.
        Dim xMin As Double = pane.XAxis.Scale.Min
        ' The new minimum lies a quarter of the way from the head to the text, which was dragged
        ' right, so the head falls left of the visible range.
        pane.XAxis.Scale.Min = head.X + (x - head.X) / 4
        frm.zgControl.Refresh()
        ' With the head off the chart, the shaft is what gets dragged, and the head's X stays on
        ' its sample.
        Drag(frm, ArrowPixel(frm, 2), [to])
        Assert.Equal(head.X, pane.GraphObjList(2).Location.X2, 4)
        pane.XAxis.Scale.Min = xMin
        frm.zgControl.Refresh()

        ' The arrowhead is taken just up its shaft, which rises straight from the point.
        Comment(frm, 0, 3, "", True, True)
        ' Three pixels above sample 3 is on the shaft that rises from the point; releasing at
        ' sample 6 moves the head there.
        Drag(frm, PixelOf(pane, pane.CurveList(0), 3) - New Size(0, 3), PixelOf(pane, pane.CurveList(0), 6))
        Assert.Equal(pane.CurveList(0).Points(6).X, pane.GraphObjList(4).Location.X2, 6)
        ' A's pressure at sample 6 is 100 + 60 = 160, 60 s in, so the text and tag are rebuilt for
        ' the new sample.
        Assert.Equal(160, pane.GraphObjList(4).Location.Y2, 4)
        Assert.Equal("0.6.60", pane.GraphObjList(3).Tag)
        Assert.Equal("160.0000 Psig" & vbCrLf & "00:01:00", CType(pane.GraphObjList(3), TextObj).Text)
    End Sub

    <Fact>
    Sub SavedCommentsComeBackOnTheirSamplesAfterAMove()
        Dim frm As frmChart = TwoFiles()
        Comment(frm, 2, 4, "Open", True, True)
        Comment(frm, 1, 7, "", False, False)
        Dim before As GraphObjList = frm.zgControl.GraphPane.GraphObjList.Clone()
        Dim x As Scale = frm.zgControl.GraphPane.XAxis.Scale
        ' The text's X as a fraction of the time axis before the move, compared again after the
        ' redraw.
        Dim fraction As Double = (before(3).Location.X - x.Min) / (x.Max - x.Min)
        CallPrivate(frm, "SaveAnnotationComments")
        ' WriteDT0 deletes A.CT0 before writing A.DT0, so this file can only come from
        ' SaveAnnotationComments.
        Assert.True(File.Exists(Path.Combine(Dir, "A.CT0")))
        MoveFileNum = 2
        ' File 2 is moved 600 s, kept in hours like the time axis.
        MoveXOffset(1) = 600 / 3600
        CallPrivate(frm, "DisplayGraph")
        Dim pane As GraphPane = frm.zgControl.GraphPane
        Assert.Equal(5, pane.GraphObjList.Count)
        ' File 1's comment, written first, comes back first.
        Assert.Equal(before(3).Tag, pane.GraphObjList(1).Tag)
        ' The comment saved with neither box checked has empty text.
        Assert.Equal("", CType(pane.GraphObjList(1), TextObj).Text)
        Assert.Equal(pane.CurveList(1).Points(7).Y, pane.GraphObjList(2).Location.Y2, 6)
        ' The text keeps its place as a fraction of the time axis, which the move has widened.
        x = pane.XAxis.Scale
        Assert.Equal(fraction, (pane.GraphObjList(1).Location.X - x.Min) / (x.Max - x.Min), 4)
        Assert.Equal(before(1).Tag, pane.GraphObjList(3).Tag)
        Assert.Equal(CType(before(1), TextObj).Text, CType(pane.GraphObjList(3), TextObj).Text)
        ' B's arrowhead moves with its sample by the 600 s offset, 600 / 3600 h.
        Assert.Equal(before(2).Location.X2 + 600 / 3600, pane.GraphObjList(4).Location.X2, 6)
        Assert.Equal(pane.CurveList(2).Points(4).X, pane.GraphObjList(4).Location.X2, 6)
    End Sub

    <Fact>
    Sub ExitAsksAndKeepsTheCommentsForTheNextStart()
        Dim frm As frmChart = TwoFiles()
        Comment(frm, 0, 2, "Kept", False, False)
        ' Answers Yes to the "Save Changes" box that closing the chart asks.
        Answer(Sub(f) f.DialogResult = DialogResult.Yes)
        frm.Close()
        Assert.Contains("Save Changes", Answered)
        frm = NewChart()
        ' Draw, not TwoFiles, so the data files are not rewritten and A.CT0 is not deleted before
        ' it is read back.
        Draw(frm, Path.Combine(Dir, "A.DT0"), Path.Combine(Dir, "B.DT0"))
        Assert.Equal("Kept", CType(frm.zgControl.GraphPane.GraphObjList(1), TextObj).Text)
    End Sub

    ''' <summary>
    ''' The mouse rests on a sample: the control's own MouseMove runs MouseMoveEvent, which brings
    ''' the delta marker under the mouse, then ZedGraph's point-value lookup, which fills the tooltip.
    ''' </summary>
    <Fact>
    Sub PointValueShowsCurveValueAndTime()
        Dim frm As frmChart = TwoFiles()
        Dim pane As GraphPane = frm.zgControl.GraphPane
        Dim pt As Point = PixelOf(pane, pane.CurveList(3), 5)
        ' Calls the control's own OnMouseMove so that ZedGraph runs both the chart's handler and
        ' its point lookup.
        CallPrivate(frm.zgControl, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, pt.X, pt.Y, 0))
        ' ZedGraphControl keeps its tooltip in a private field, so reflection reads it.
        Dim tip As ToolTip = GetType(ZedGraphControl).GetField("pointToolTip", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm.zgControl)
        ' B's temperature at sample 5 is 60.25 + 5 = 65.25 °C, shown as 149.45 °F, at (300 + 50) /
        ' 3600 ≈ 0.0972 h.
        Assert.Equal("T(2): 149.4500 F" & vbCrLf & "Time: 0.0972", tip.GetToolTip(frm.zgControl))
    End Sub
End Class
