Imports cydaTo

Public Class OpenFilesTests
    <Fact>
    Sub OpenDrawsCheckedFilesAlignedByBatteryOn()
        Dim frm As frmChart = NewChart()
        Dim strain As String = StrainFile("A.DT0", 1000000)
        ' The second argument differs by 300 between the two files, and that gap shows up below as
        ' a 300 s offset in hours.
        Dim press As String = PressureFile("B.DT0", 1000300)
        Draw(frm, strain, press)
        Dim pane As GraphPane = frm.zgControl.GraphPane
        ' Each file gives a pressure curve and then a temperature curve, numbered in the order the
        ' files were listed.
        Assert.Equal({"P(1)", "T(1)", "P(2)", "T(2)"}, pane.CurveList.Select(Function(c) c.Label.Text))
        Assert.Equal("(1): " & strain & vbCrLf & "(2): " & press, pane.Title.Text)
        Assert.Equal("Pressure (Psig)", pane.YAxis.Title.Text)
        ' Strain: the values themselves, temperature in F; pressure tool: less the atmosphere.
        Assert.Equal(130, pane.CurveList(0).Points(3).Y, 3)
        ' Temperature is converted from C to F: 53 C becomes 127.4 F.
        Assert.Equal(53 * 9 / 5 + 32, pane.CurveList(1).Points(3).Y, 3)
        Assert.Equal(230.5 - 13.48851, pane.CurveList(2).Points(3).Y, 3)
        Assert.Equal(63.25 * 9 / 5 + 32, pane.CurveList(3).Points(3).Y, 3)
        ' Hours: the second file starts 300 s later, its samples 10 s apart.
        Assert.Equal(30 / 3600, pane.CurveList(0).Points(3).X, 6)
        ' Point 3 is the fourth sample: 3 samples × 10 s = 30 s, plus the 300 s offset, gives 330
        ' s.
        Assert.Equal(330 / 3600, pane.CurveList(2).Points(3).X, 6)

        ' With Load Delta 0 checked, the setting is saved and the second file loses its offset, so
        ' its fourth point is also at 30 s.
        Answer(Sub(f)
                   CType(f, frmOpenFiles).chkLoadDelta0.Checked = True
                   CType(f, frmOpenFiles).btnUpdate.PerformClick()
               End Sub)
        CallPrivate(frm, "OpenToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        Assert.True(Global.cydaTo.My.MySettings.Default.myLoadDelta0)
        Assert.Equal(30 / 3600, frm.zgControl.GraphPane.CurveList(2).Points(3).X, 6)
    End Sub

    <Fact>
    Sub RemoveDropsAFileAndCancelLeavesTheChart()
        ' TwoFiles lists A.DT0 and then B.DT0; removing index 0 leaves B.DT0, which then becomes
        ' file (1).
        Dim frm As frmChart = TwoFiles()
        Dim press As String = Path.Combine(Dir, "B.DT0")
        Answer(Sub(f)
                   Dim dlg As frmOpenFiles = f
                   dlg.clstOpenFiles.SelectedIndex = 0
                   dlg.btnRemove.PerformClick()
                   dlg.btnUpdate.PerformClick()
               End Sub)
        CallPrivate(frm, "OpenToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        Assert.Equal("(1): " & press, frm.zgControl.GraphPane.Title.Text)
        Assert.Equal(1, LoadCmtFile.Count)
        ' The remaining file now uses colour slot 0.
        Assert.Equal(Color.Lime, PColor(0))

        ' Cancel throws away the unchecking, so the single file's two curves are still drawn.
        Answer(Sub(f)
                   Dim dlg As frmOpenFiles = f
                   dlg.clstOpenFiles.SetItemChecked(0, False)
                   dlg.btnCancel.PerformClick()
               End Sub)
        CallPrivate(frm, "OpenToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        Assert.Equal(2, frm.zgControl.GraphPane.CurveList.Count)
    End Sub

    <Fact>
    Sub ARejectedFileGivesItsMessageAndTheRedrawStops()
        Dim frm As frmChart = NewChart()
        Dim junk As String = Path.Combine(Dir, "JUNK.DT0")
        File.WriteAllText(junk, "junk")
        Answer(Sub(f)
                   Dim dlg As frmOpenFiles = f
                   ' This nested handler answers the file dialog that Add opens, choosing one
                   ' valid strain file and the junk file.
                   Answer(Sub(fd) ChooseFiles(fd, StrainFile("A.DT0", 1000000), junk))
                   dlg.btnAdd.PerformClick()
                   ' Two OK handlers are queued because the junk file produces two messages, both
                   ' titled "File Error" per the assert below.
                   Answer(AddressOf PressOK, AddressOf PressOK)
                   dlg.btnUpdate.PerformClick()
               End Sub)
        CallPrivate(frm, "OpenToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        Assert.Equal(2, Answered.Where(Function(t) t = "File Error").Count)
        ' After the rejected file, the chart stays visible, its message label is cleared, and only
        ' the valid file is drawn.
        Assert.True(frm.Visible)
        Assert.Equal("", frm.lblMessage.Text)
        Assert.Equal({"P(1)", "T(1)"}, frm.zgControl.GraphPane.CurveList.Select(Function(c) c.Label.Text))
    End Sub
End Class
