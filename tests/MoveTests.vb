Imports cydaTo

Public Class MoveTests
    ''' <summary>
    ''' Each test gets a new instance, so this chart starts with the two files that TwoFiles loads
    ''' and has no moves from any other test.
    ''' </summary>
    Dim frm As frmChart
    Dim pane As GraphPane
    ''' <summary>
    ''' Holds the file number that frmSelectMoveFile offered when it opened, which is read before
    ''' the handler changes it, so a test can check which file the dialog proposes.
    ''' </summary>
    Dim shownFile As Decimal

    Sub New()
        frm = TwoFiles()
        pane = frm.zgControl.GraphPane
    End Sub

    ''' <summary>
    ''' Moves the mouse to time x over the chart, then right-click menu: "start" or "complete", with
    ''' frmSelectMoveFile answered by file fileNum, or Cancel when fileNum is 0. Returns the
    ''' marker's X there.
    ''' </summary>
    Function MoveAt(ByVal x As Double, ByVal item As String, Optional ByVal fileNum As Integer = 0) As Double
        ' The Y value is the middle of the pressure axis, so the point falls inside the plot area;
        ' GeneralTransform turns the axis time and pressure into the pixel position that the mouse
        ' event needs.
        Dim pt As PointF = pane.GeneralTransform(x, (pane.YAxis.Scale.Min + pane.YAxis.Scale.Max) / 2, CoordType.AxisXYScale)
        CallPrivate(frm, "MouseMoveEvent", frm.zgControl, New MouseEventArgs(MouseButtons.None, 0, pt.X, pt.Y, 0))
        ' The marker is read after the mouse move, so this is where the marker actually sits,
        ' which can differ slightly from x; the callers therefore compare travel to only three
        ' decimals.
        Dim markerX As Double = pane.GraphObjList(0).Location.X
        Dim menu As New ContextMenuStrip
        CallPrivate(frm, "MyContextMenuBuilder", frm.zgControl, menu, Point.Round(pt), ZedGraphControl.ContextMenuObjectState.Background)
        If item = "complete" Then
            ' The handler is registered before the menu click because the click opens
            ' frmSelectMoveFile as a modal dialog.
            Answer(Sub(f)
                       Dim dlg As frmSelectMoveFile = f
                       ' Two files are loaded, so the highest file number the dialog allows is 2.
                       Assert.Equal(2, dlg.nudFileNum.Maximum)
                       shownFile = dlg.nudFileNum.Value
                       If fileNum = 0 Then
                           dlg.btnCancel.PerformClick()
                       Else
                           dlg.nudFileNum.Value = fileNum
                           dlg.btnOK.PerformClick()
                       End If
                   End Sub)
        End If
        ' The menu items are keyed "start-move-point" and "complete-move-point".
        menu.Items(item & "-move-point").PerformClick()
        Return markerX
    End Function

    <Fact>
    Sub CompleteMovePointShiftsTheChosenFileByTheMarkerTravel()
        ' Curve 2 is P(2), the second file's pressure, because each file adds a pressure curve and
        ' then a temperature curve.
        Dim x0 As Double = pane.CurveList(2).Points(0).X
        Dim start As Double = MoveAt(0.02, "start")
        Dim travel As Double = MoveAt(0.07, "complete", 2) - start
        Assert.Equal(0.05, travel, 3)
        ' The shift is cut to whole seconds: a travel of 0.05 h is 180 s, so the point moves by
        ' 180/3600 h.
        Assert.Equal(x0 + Int(travel * 3600) / 3600, frm.zgControl.GraphPane.CurveList(2).Points(0).X, 9)
        Assert.Equal(0.0, frm.zgControl.GraphPane.CurveList(0).Points(0).X)

        ' The next move offers the file moved last.
        MoveAt(0.02, "start")
        ' Cancel leaves the curves as they are, but shownFile still records that the dialog
        ' offered file 2.
        MoveAt(0.07, "complete", 0)
        Assert.Equal(2, shownFile)

        ' With the first file unchecked, the moved file is drawn alone.
        Answer(Sub(f)
                   ' Unchecking file 1 leaves only file 2, which is relabelled (1) and starts at 0
                   ' hours despite the earlier move.
                   CType(f, frmOpenFiles).clstOpenFiles.SetItemChecked(0, False)
                   CType(f, frmOpenFiles).btnUpdate.PerformClick()
               End Sub)
        CallPrivate(frm, "OpenToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        Assert.Equal({"P(1)", "T(1)"}, frm.zgControl.GraphPane.CurveList.Select(Function(c) c.Label.Text))
        Assert.Equal(0.0, frm.zgControl.GraphPane.CurveList(0).Points(0).X)
    End Sub

    <Fact>
    Sub ABackwardMovePastTheFilesDelayMovesTheOthersInstead()
        ' Moving from 0.105 to 0.005 is about -0.1 h, or -360 s, which is more than the second
        ' file's 300 s delay.
        Dim start As Double = MoveAt(0.105, "start")
        Dim travel As Double = MoveAt(0.005, "complete", 2) - start
        ' Worked example: Int(-0.1*3600) gives -360, its absolute value minus 300 gives 60, so
        ' file 1 is pushed to 60/3600 h while file 2 stops at 0.
        Dim pushed As Double = Int(Math.Abs(Int(travel * 3600)) - 300) / 3600
        Assert.Equal(0.0, frm.zgControl.GraphPane.CurveList(2).Points(0).X)
        Assert.Equal(pushed, frm.zgControl.GraphPane.CurveList(0).Points(0).X, 9)
    End Sub

    <Fact>
    Sub CancelInSelectMoveFileLeavesEveryCurve()
        MoveAt(0.02, "start")
        MoveAt(0.07, "complete", 0)
        ' 300/3600 h is the second file's original 300 s offset, so the cancelled move left it
        ' where it was.
        Assert.Equal(300 / 3600, frm.zgControl.GraphPane.CurveList(2).Points(0).X, 9)
        ' After a complete that is cancelled, StartMove is left False.
        Assert.False(StartMove)
    End Sub
End Class
