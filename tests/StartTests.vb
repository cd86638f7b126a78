Imports cydaTo

Public Class StartTests
    <Fact>
    Sub StartShowsTitleAndEmptyChart()
        Dim frm As frmChart = NewChart()
        Assert.Equal("cydaTo v1.00.00.0000", frm.Text)
        Assert.Equal(0, frm.zgControl.GraphPane.CurveList.Count)
        Assert.Equal("dt Graph", frm.zgControl.GraphPane.Title.Text)
        ' The runner's own arguments are not a .DT file name: its message, and no file listed.
        Assert.Equal({"Invalid dtFileName"}, Answered)
        Assert.Equal(0, Global.cydaTo.My.MyProject.Forms.frmOpenFiles.clstOpenFiles.Items.Count)
    End Sub

    <Fact>
    Sub PrintAndPageSetupShowZedGraphsDialogs()
        Dim frm As frmChart = NewChart()
        ' Each dialog is closed with Cancel, so nothing is printed.
        Answer(Sub(f) f.DialogResult = DialogResult.Cancel)
        CallPrivate(frm, "PrintToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        Answer(Sub(f) f.DialogResult = DialogResult.Cancel)
        CallPrivate(frm, "PageSetupToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        ' Three answers: the startup "Invalid dtFileName" message plus the print and page setup
        ' dialogs.
        Assert.Equal(3, Answered.Count)
    End Sub

End Class
