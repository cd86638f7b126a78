Imports cydaTo

Public Class StartTests
    <Fact>
    Sub StartShowsTitleAndEmptyChart()
        Dim frm As frmChart = NewChart()
        Assert.Equal("cydaTo v1.00.00.0000", frm.Text)
        Assert.Equal(0, frm.zgControl.GraphPane.CurveList.Count)
        Assert.Equal("dt Graph", frm.zgControl.GraphPane.Title.Text)
    End Sub

End Class
