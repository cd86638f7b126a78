Imports cydaTo

''' <summary>
''' Each test drives the chart's private menu handlers and answers the file dialog and message box
''' they open, so the XML round trip is tested without a user.
''' </summary>
Public Class ChartXmlTests
    <Fact>
    Sub SavedChartOpensInANewWindowWithItsCurvesAndComment()
        Dim frm As frmChart = TwoFiles()
        Dim pane As GraphPane = frm.zgControl.GraphPane
        ' Turns sample 4 of curve 0 from axis values into a pixel, so the double-click lands on
        ' that sample and opens the comment dialog.
        Dim pt As PointF = pane.GeneralTransform(pane.CurveList(0).Points(4).X, pane.CurveList(0).Points(4).Y, CoordType.AxisXYScale)
        Answer(Sub(f)
                   CType(f, frmComment).cboComment.Text = "Saved"
                   CType(f, frmComment).btnSave.PerformClick()
               End Sub)
        CallPrivate(frm, "mouse_dblCLK", frm.zgControl, New MouseEventArgs(MouseButtons.Left, 2, pt.X, pt.Y, 0))
        Dim xml As String = Path.Combine(Dir, "chart.xml")
        File.Delete(xml)
        ' The first answer fills the file dialog and the second closes the message box whose
        ' caption, "File Saved", lands in Answered.
        Answer(Sub(f) ChooseFiles(f, xml), AddressOf PressOK)
        CallPrivate(frm, "SaveChartAsXMLToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        Assert.Contains("File Saved", Answered)

        ' A fresh chart with module state cleared, so everything the second window shows comes
        ' from the XML file.
        Dim opened As frmChart = NewChart()
        Answer(Sub(f) ChooseFiles(f, xml), AddressOf PressOK)
        CallPrivate(opened, "OpenXMLChartToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        Dim read As GraphPane = opened.zgControl.GraphPane
        Assert.Contains("File Loaded", Answered)
        Assert.Equal(pane.Title.Text, read.Title.Text)
        Assert.Equal(4, read.CurveList.Count)
        Assert.Equal(pane.CurveList(3).Points(9).Y, read.CurveList(3).Points(9).Y)
        ' Index 1 is the comment's text, since a chart starts with one object at index 0 before
        ' any comment.
        Assert.Equal("Saved", CType(read.GraphObjList(1), TextObj).Text)
        Assert.Equal(pane.GraphObjList(2).Location.Y2, read.GraphObjList(2).Location.Y2)
        Assert.Same(read, opened.myPane)
    End Sub

    <Fact>
    Sub AFileThatIsNotAChartGivesZeroAndChangesNothing()
        Dim frm As frmChart = NewChart()
        Draw(frm, StrainFile("A.DT0", 1000000))
        Dim pane As GraphPane = frm.zgControl.GraphPane
        Dim bad As String = Path.Combine(Dir, "bad.xml")
        File.WriteAllText(bad, "<Annotation/>")
        ' A well-formed XML file that holds no serialized MasterPane gives 0 straight from the
        ' extension.
        Assert.Equal(0, frm.zgControl.ReadMasterPane(bad))
        Answer(Sub(f) ChooseFiles(f, bad), AddressOf PressOK)
        CallPrivate(frm, "OpenXMLChartToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        Assert.Contains("Error Loading File", Answered)
        ' The failed read must leave the same pane object in place, still with the two curves that
        ' one file draws.
        Assert.Same(pane, frm.zgControl.GraphPane)
        Assert.Equal(2, pane.CurveList.Count)
    End Sub
End Class
