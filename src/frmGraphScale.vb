''' <summary>
''' A dialog for choosing the pressure, temperature and time axis limits of a graph, with an Auto
''' checkbox per axis that either locks the limits to the PressMin/PressMax, TempMin/TempMax and
''' TimeMin/TimeMax values or lets the user enter them. Load sets ranges, decimal places and unit
''' labels from My.Settings and then fills the boxes. The CheckedChanged handlers keep the boxes in
''' step while the dialog is open. Update checks each manual pair, copies changed values into
''' My.Settings, records any change in Changes, saves and closes with DialogResult OK. Cancel closes
''' without saving.
''' </summary>
Public Class frmGraphScale
    ''' <summary>
    ''' Set True by btnUpdate_Click whenever any auto flag or manual limit differs from the stored
    ''' setting. It is never reset to False in this form and is public, so it can be read after the
    ''' dialog closes.
    ''' </summary>
    Public Changes As Boolean = False


    Private Sub frmGraphScale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Load routine is taylored to fixed min/max minimums and maximums as it makes it easier to  
        'set min and max for the limits of the timeline. Time roller is only good for 96 days as the resolution 
        'is too poor beyond approx 2,258.2 hrs in Minutes which would allow us to double the current max time.
        lblTime.Text = ""
        ' Minimum and Maximum must be set before any Value below, because a NumericUpDown throws
        ' if Value falls outside its range. The 32000000 ceiling is the default and is narrowed by
        ' the time-unit case that follows.
        nudTimeMin.Minimum = 0
        nudTimeMax.Minimum = 0
        nudTimeMin.Maximum = 32000000
        nudTimeMax.Maximum = 32000000
        ' All six boxes take the shared decimal-place setting first. For seconds the time pair is
        ' then forced back to whole numbers.
        nudTimeMin.DecimalPlaces = My.Settings.myDecPlaces
        nudTimeMax.DecimalPlaces = My.Settings.myDecPlaces
        nudPressMin.DecimalPlaces = My.Settings.myDecPlaces
        nudPressMax.DecimalPlaces = My.Settings.myDecPlaces
        nudTempMin.DecimalPlaces = My.Settings.myDecPlaces
        nudTempMax.DecimalPlaces = My.Settings.myDecPlaces
        ' Case 0 keeps the 32000000 ceiling with integer steps. Minutes cap at 550000, and hours
        ' and days both cap at 10000. Any other value leaves the label empty and the seconds
        ' ceiling in place.
        Select Case My.Settings.myTimeUnits
            Case 0
                lblTime.Text = "(Seconds)"
                nudTimeMin.DecimalPlaces = 0
                nudTimeMax.DecimalPlaces = 0
                nudTimeMin.Increment = 1
                nudTimeMax.Increment = 1
            Case 1
                lblTime.Text = "(Minutes)"
                nudTimeMin.Maximum = 550000
                nudTimeMax.Maximum = 550000
            Case 2
                lblTime.Text = "(Hours)"
                nudTimeMin.Maximum = 10000
                nudTimeMax.Maximum = 10000
            Case 3
                lblTime.Text = "(Days)"
                nudTimeMin.Maximum = 10000
                nudTimeMax.Maximum = 10000
        End Select
        ' The display-units setting picks the entry that is shown in brackets on both the pressure
        ' and temperature labels.
        lblPress.Text = "(" & PressUnits(My.Settings.myDisplayUnits) & ")"
        lblTemp.Text = "(" & TempUnits(My.Settings.myDisplayUnits) & ")"

        ' Pressure boxes accept -140000 to 140000 and temperature boxes accept -500 to 500. Like
        ' the time ranges, these are set before any Value is assigned.
        nudPressMin.Minimum = -140000
        nudPressMin.Maximum = 140000
        nudPressMax.Minimum = -140000
        nudPressMax.Maximum = 140000
        nudTempMin.Minimum = -500
        nudTempMin.Maximum = 500
        nudTempMax.Minimum = -500
        nudTempMax.Maximum = 500

        ' Changing Checked here can raise the CheckedChanged handlers below. The If blocks after
        ' it still set every box, so the result does not depend on whether that event fires.
        chkPressAuto.Checked = My.Settings.myPressAuto
        chkTempAuto.Checked = My.Settings.myTempAuto
        chkTimeAuto.Checked = My.Settings.myTimeAuto
        ' For an axis in Auto mode, the stored limits are replaced in memory with the current auto
        ' values. If the user later unchecks Auto, those values become the manual starting point.
        ' Within this form they reach disk only through Save in btnUpdate_Click.
        If My.Settings.myPressAuto Then
            My.Settings.myPressMin = PressMin
            My.Settings.myPressMax = PressMax
        End If
        If My.Settings.myTempAuto Then
            My.Settings.myTempMin = TempMin
            My.Settings.myTempMax = TempMax
        End If
        If My.Settings.myTimeAuto Then
            My.Settings.myTimeMin = TimeMin
            My.Settings.myTimeMax = TimeMax
        End If


        If chkPressAuto.Checked = True Then
            nudPressMin.Value = PressMin
            nudPressMax.Value = PressMax
            nudPressMin.Enabled = False
            nudPressMax.Enabled = False
        Else
            ' In manual mode the boxes show the stored limits and stay editable. The
            ' CheckedChanged handlers never load these stored values, so this branch is the only
            ' place that does.
            nudPressMin.Value = My.Settings.myPressMin
            nudPressMax.Value = My.Settings.myPressMax
            nudPressMin.Enabled = True
            nudPressMax.Enabled = True
        End If
        If chkTempAuto.Checked = True Then
            nudTempMin.Value = TempMin
            nudTempMax.Value = TempMax
            nudTempMin.Enabled = False
            nudTempMax.Enabled = False
        Else
            nudTempMin.Value = My.Settings.myTempMin
            nudTempMax.Value = My.Settings.myTempMax
            nudTempMin.Enabled = True
            nudTempMax.Enabled = True
        End If
        If chkTimeAuto.Checked = True Then
            nudTimeMin.Value = TimeMin
            nudTimeMax.Value = TimeMax
            nudTimeMin.Enabled = False
            nudTimeMax.Enabled = False
        Else
            nudTimeMin.Value = My.Settings.myTimeMin
            nudTimeMax.Value = My.Settings.myTimeMax
            nudTimeMin.Enabled = True
            nudTimeMax.Enabled = True
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        'Validate that all numbers are correct
        If chkPressAuto.Checked = False Then
            ' Equal values are rejected as well, so min 10 and max 10 fails. Axes in Auto mode
            ' skip this check, because their boxes hold auto values that the user cannot edit.
            If nudPressMin.Value >= nudPressMax.Value Then
                MsgBox("Pressure Minimum must be less than Maximum", MsgBoxStyle.Information, "Invalid Entry")
                Exit Sub
            End If
        End If
        If chkTempAuto.Checked = False Then
            If nudTempMin.Value >= nudTempMax.Value Then
                MsgBox("Temperature Minimum must be less than Maximum", MsgBoxStyle.Information, "Invalid Entry")
                Exit Sub
            End If
        End If
        If chkTimeAuto.Checked = False Then
            If nudTimeMin.Value >= nudTimeMax.Value Then
                MsgBox("Time Minimum must be less than Maximum", MsgBoxStyle.Information, "Invalid Entry")
                Exit Sub
            End If
        End If

        'Checked All settings okay - write settings back to variables
        If My.Settings.myPressAuto <> chkPressAuto.Checked Then
            My.Settings.myPressAuto = chkPressAuto.Checked
            Changes = True
        End If
        ' With Auto checked, the manual limits already in My.Settings are left as they are.
        If Not chkPressAuto.Checked Then 'min/max only written if not auto
            If My.Settings.myPressMin <> nudPressMin.Value Then
                My.Settings.myPressMin = nudPressMin.Value
                Changes = True
            End If
            If My.Settings.myPressMax <> nudPressMax.Value Then
                My.Settings.myPressMax = nudPressMax.Value
                Changes = True
            End If
        End If
        If My.Settings.myTempAuto <> chkTempAuto.Checked Then
            My.Settings.myTempAuto = chkTempAuto.Checked
            Changes = True
        End If
        If Not chkTempAuto.Checked Then 'min/max only written if not auto
            If My.Settings.myTempMin <> nudTempMin.Value Then
                My.Settings.myTempMin = nudTempMin.Value
                Changes = True
            End If
            If My.Settings.myTempMax <> nudTempMax.Value Then
                My.Settings.myTempMax = nudTempMax.Value
                Changes = True
            End If
        End If
        If My.Settings.myTimeAuto <> chkTimeAuto.Checked Then
            My.Settings.myTimeAuto = chkTimeAuto.Checked
            Changes = True
        End If
        If Not chkTimeAuto.Checked Then 'min/max only written if not auto
            If My.Settings.myTimeMin <> nudTimeMin.Value Then
                My.Settings.myTimeMin = nudTimeMin.Value
                Changes = True
            End If
            If My.Settings.myTimeMax <> nudTimeMax.Value Then
                My.Settings.myTimeMax = nudTimeMax.Value
                Changes = True
            End If
        End If

        'Commit all settings and close form
        My.Settings.Save()
        ' Only Update sets DialogResult OK. Closing through Cancel or the window frame leaves a
        ' modal dialog with Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub chkPressAuto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPressAuto.CheckedChanged
        ' Checking Auto loads the auto values and locks both boxes. Unchecking only unlocks them,
        ' leaving the auto values as the starting point for manual entry.
        If chkPressAuto.Checked = True Then
            nudPressMin.Value = PressMin
            nudPressMin.Enabled = False
            nudPressMax.Value = PressMax
            nudPressMax.Enabled = False
        Else
            nudPressMin.Enabled = True
            nudPressMax.Enabled = True
        End If
    End Sub

    Private Sub chkTempAuto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTempAuto.CheckedChanged
        ' Works the same way as the pressure handler, using the TempMin and TempMax values.
        If chkTempAuto.Checked = True Then
            nudTempMin.Value = TempMin
            nudTempMin.Enabled = False
            nudTempMax.Value = TempMax
            nudTempMax.Enabled = False
        Else
            nudTempMin.Enabled = True
            nudTempMax.Enabled = True
        End If
    End Sub

    Private Sub chkTimeAuto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTimeAuto.CheckedChanged
        ' Works the same way as the pressure handler, using the TimeMin and TimeMax values within
        ' the time range set on Load.
        If chkTimeAuto.Checked = True Then
            nudTimeMin.Value = TimeMin
            nudTimeMin.Enabled = False
            nudTimeMax.Value = TimeMax
            nudTimeMax.Enabled = False
        Else
            nudTimeMin.Enabled = True
            nudTimeMax.Enabled = True
        End If
    End Sub
End Class
