Imports cydaTo

Public Class SettingsScaleTests
    Dim frm As frmChart
    Dim pane As GraphPane

    Sub New()
        frm = TwoFiles()
        pane = frm.zgControl.GraphPane
    End Sub

    ''' <summary>Settings menu with kPa absolute (chosen as a user commits it) and seconds.</summary>
    Sub ChooseKPaaSeconds(ByVal button As String)
        Answer(Sub(f)
                   Dim dlg As frmGraphSettings = f
                   ' Index 0 is seconds and index 3 is kPaa, as the axis titles asserted later
                   ' show.
                   dlg.cboTimeUnits.SelectedIndex = 0
                   dlg.cboDisplayUnits.SelectedIndex = 3
                   ' Setting SelectedIndex in code does not raise SelectionChangeCommitted, so the
                   ' handler is called directly; it converts the atmosphere to kPa, 13.48851 ×
                   ' 6.894757 ≈ 93.0.
                   CallPrivate(dlg, "cboDisplayUnits_SelectionChangeCommitted", dlg.cboDisplayUnits, EventArgs.Empty)
                   Assert.Equal(13.48851 * 6.894757, dlg.nudAtm.Value, 2)
                   If button = "Update" Then dlg.btnUpdate.PerformClick() Else dlg.btnCancel.PerformClick()
               End Sub)
        CallPrivate(frm, "SettingsToolStripMenuItem_Click", Nothing, EventArgs.Empty)
    End Sub

    <Fact>
    Sub UpdateRedrawsInTheNewUnits()
        ChooseKPaaSeconds("Update")
        Dim atm As Double = Global.cydaTo.My.MySettings.Default.myAtm
        Assert.Equal("Pressure (kPaa)", pane.YAxis.Title.Text)
        Assert.Equal("Temperature (C)", pane.Y2Axis.Title.Text)
        Assert.Equal("Time (390 Seconds)", pane.XAxis.Title.Text)
        ' In seconds the offset point is 330 itself instead of 330/3600 h.
        Assert.Equal(330, pane.CurveList(2).Points(3).X)
        ' Strain values are shown unchanged as psig, so kPaa adds the atmosphere; the pressure
        ' tool subtracts the atmosphere for psig, so kPaa is just its raw value times 6.894757.
        Assert.Equal(130 * 6.894757 + atm, pane.CurveList(0).Points(3).Y, 2)
        ' Celsius is the raw temperature, so 53 stays 53.
        Assert.Equal(53, pane.CurveList(1).Points(3).Y, 4)
        Assert.Equal(230.5 * 6.894757, pane.CurveList(2).Points(3).Y, 2)
    End Sub

    <Fact>
    Sub CancelChangesNothing()
        ChooseKPaaSeconds("Cancel")
        ' Display units index 0 is still saved, which is the psig shown on the redraw below.
        Assert.Equal(0, Global.cydaTo.My.MySettings.Default.myDisplayUnits)
        ' A later redraw still draws in the saved units.
        CallPrivate(frm, "DisplayGraph")
        Assert.Equal("Pressure (Psig)", pane.YAxis.Title.Text)
        Assert.Equal(230.5 - 13.48851, pane.CurveList(2).Points(3).Y, 3)
    End Sub

    <Fact>
    Sub ScaleUpdateSetsTheAxesAndRefusesAMinimumNotBelowItsMaximum()
        Answer(Sub(f)
                   Dim dlg As frmGraphScale = f
                   dlg.chkPressAuto.Checked = False
                   dlg.nudPressMin.Value = 50
                   dlg.nudPressMax.Value = 500
                   dlg.chkTimeAuto.Checked = False
                   dlg.nudTimeMin.Value = 0.01D
                   dlg.nudTimeMax.Value = 0.05D
                   dlg.btnUpdate.PerformClick()
               End Sub)
        CallPrivate(frm, "ScaleToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        Assert.Equal(50, pane.YAxis.Scale.Min)
        Assert.Equal(500, pane.YAxis.Scale.Max)
        ' Only the time maximum is checked here.
        Assert.Equal(0.05, pane.XAxis.Scale.Max)

        Answer(Sub(f)
                   Dim dlg As frmGraphScale = f
                   Assert.False(dlg.chkPressAuto.Checked)
                   ' A minimum equal to the maximum is refused, just as one above it would be.
                   dlg.nudPressMin.Value = 100
                   dlg.nudPressMax.Value = 100
                   ' The "Invalid Entry" message is answered with OK; Update does not close the
                   ' dialog, so Cancel is pressed to leave it.
                   Answer(AddressOf PressOK)
                   dlg.btnUpdate.PerformClick()
                   dlg.btnCancel.PerformClick()
               End Sub)
        CallPrivate(frm, "ScaleToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        Assert.Contains("Invalid Entry", Answered)
        ' The refused minimum is not saved, so the earlier 50 and 500 remain.
        Assert.Equal(50, Global.cydaTo.My.MySettings.Default.myPressMin)
        Assert.Equal(500, pane.YAxis.Scale.Max)
    End Sub
End Class
