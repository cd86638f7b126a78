Public Class frmGraphSettings

    Public Changes As Boolean = False

    Private AnnFontName As String
    Private AnnFontType As String
    Private AnnFontSize As Single

#Region "Form Load - Get Settings"
    Private Sub frmGraphSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Saved settings hold list indices, so reordering any combo's items changes what the saved
        ' values mean.
        cboDateFormat.SelectedIndex = My.Settings.myDateFormat
        cboTimeFormat.SelectedIndex = My.Settings.myTimeFormat
        cboTimeUnits.SelectedIndex = My.Settings.myTimeUnits
        cboDisplayUnits.SelectedIndex = My.Settings.myDisplayUnits
        nudDecPlaces.Value = My.Settings.myDecPlaces
        nudAtm.Value = My.Settings.myAtm

        nudAtm.Enabled = True
        ' The display index pairs are 0/1 psi, 2/3 kPa and 4/5 bar, with even indices gauge and
        ' odd indices absolute. This must match the item order in cboDisplayUnits.
        If My.Settings.myDisplayUnits = 0 Or My.Settings.myDisplayUnits = 1 Then 'Psi
            SIUnits = Imperial
        ElseIf My.Settings.myDisplayUnits = 2 Or My.Settings.myDisplayUnits = 3 Then 'kPa
            SIUnits = Metric
        ElseIf My.Settings.myDisplayUnits = 4 Or My.Settings.myDisplayUnits = 5 Then 'Bar
            SIUnits = Bar
        End If

        If My.Settings.myDisplayUnits = 0 Or My.Settings.myDisplayUnits = 2 Or My.Settings.myDisplayUnits = 4 Then 'Gauge
            nudAtm.Enabled = False
            PRType = Gauge
        End If

        'Get the Annotation Font Info
        AnnFontName = My.Settings.myAnnFontName
        AnnFontType = My.Settings.myAnnFontType
        AnnFontSize = My.Settings.myAnnFontSize

        lblAnnFont.Text = AnnFontName & vbCrLf
        lblAnnFont.Text &= AnnFontType & vbCrLf
        lblAnnFont.Text &= AnnFontSize.ToString
    End Sub
#End Region 'Form Load - Get Settings

#Region "Cancel Button"
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Settings are left untouched; the designer gives this button DialogResult.Cancel. The units
        ' that cboDisplayUnits set go back to the saved ones (pairs by unit, gauge then absolute).
        SIUnits = My.Settings.myDisplayUnits \ 2
        PRType = My.Settings.myDisplayUnits Mod 2
        Me.Close() 'We aren't changing/saving any settings
    End Sub
#End Region 'Cancel Button

#Region "Update Button - Save Settings"
    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click

        ' Callers read Changes after the dialog closes to see whether any setting differs from
        ' what was saved.
        Changes = False
        'Check for Changes to cboDateFormat
        If My.Settings.myDateFormat <> cboDateFormat.SelectedIndex Then
            My.Settings.myDateFormat = cboDateFormat.SelectedIndex
            Changes = True
        End If
        'Check for Changes to cboTimeFormat
        If My.Settings.myTimeFormat <> cboTimeFormat.SelectedIndex Then
            My.Settings.myTimeFormat = cboTimeFormat.SelectedIndex
            Changes = True
        End If
        'Check for Changes to cboTimeUnits
        If My.Settings.myTimeUnits <> cboTimeUnits.SelectedIndex Then
            My.Settings.myTimeUnits = cboTimeUnits.SelectedIndex
            Changes = True
        End If
        'Check for Changes to cboDisplayUnits
        If My.Settings.myDisplayUnits <> cboDisplayUnits.SelectedIndex Then
            My.Settings.myDisplayUnits = cboDisplayUnits.SelectedIndex
            Changes = True
        End If
        'Check for Changes to nudDecPlaces
        If My.Settings.myDecPlaces <> nudDecPlaces.Value Then
            My.Settings.myDecPlaces = nudDecPlaces.Value
            Changes = True
        End If
        'Check for changes to nudAtm
        If My.Settings.myAtm <> nudAtm.Value Then
            My.Settings.myAtm = nudAtm.Value
            Changes = True
        End If

        'Check for changes to Ann Font Info
        If My.Settings.myAnnFontName <> AnnFontName Then
            My.Settings.myAnnFontName = AnnFontName
            Changes = True
        End If
        If My.Settings.myAnnFontType <> AnnFontType Then
            My.Settings.myAnnFontType = AnnFontType
            Changes = True
        End If
        If My.Settings.myAnnFontSize <> AnnFontSize Then
            My.Settings.myAnnFontSize = AnnFontSize
            Changes = True
        End If
        ' Saves even when nothing changed.
        My.Settings.Save()
        Me.Close()

    End Sub
#End Region 'Update Button - Save Settings

#Region "Display Units"
    ''' <summary>
    ''' Converts the atmospheric value from the old unit to the new one through kPa. For example,
    ''' 14.7 psi × 6.894757 = 101.35 kPa, and switching to bar gives 101.35 / 100 = 1.0135, which
    ''' the two-decimal box shows as 1.01.
    ''' </summary>
    Private Sub cboDisplayUnits_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDisplayUnits.SelectionChangeCommitted
        'Get the existing settings for comparison
        Dim oSIUnits As Short = SIUnits
        Dim oPRType As Short = PRType
        Dim newAtm As Single
        Dim oAtm As Single = nudAtm.Value
        Dim fac As Single = 1.0F
        ' Psi is multiplied by 6.894757 and bar by 100 to reach kPa; kPa keeps a factor of 1.
        If oSIUnits = Imperial Then
            fac = ImperialToMetric
        ElseIf oSIUnits = Bar Then
            fac *= 100.0F
        End If
        newAtm = oAtm * fac

        ' These defaults apply if the index matches none of the branches below, so the unit falls
        ' back to kPa absolute.
        SIUnits = Metric
        PRType = Absolute

        'Calculate the current index / temp table to use
        'Psi, kPa or Bar
        If cboDisplayUnits.SelectedIndex = 0 Then 'Psi Gauge
            SIUnits = Imperial
            PRType = Gauge
        ElseIf cboDisplayUnits.SelectedIndex = 1 Then 'Psi absolute
            SIUnits = Imperial
            PRType = Absolute
        ElseIf cboDisplayUnits.SelectedIndex = 2 Then 'kPa gauge
            SIUnits = Metric
            PRType = Gauge
        ElseIf cboDisplayUnits.SelectedIndex = 3 Then 'kPa absolute
            SIUnits = Metric
            PRType = Absolute
        ElseIf cboDisplayUnits.SelectedIndex = 4 Then 'bar gauge
            SIUnits = Bar
            PRType = Gauge
        ElseIf cboDisplayUnits.SelectedIndex = 5 Then 'bar absolute
            SIUnits = Bar
            PRType = Absolute
        End If

        If PRType = Gauge Then
            nudAtm.Enabled = False
        Else
            nudAtm.Enabled = True
        End If
        ' Dividing by the new unit's factor turns the kPa value back into the selected unit.
        fac = 1.0F
        If SIUnits = Imperial Then
            fac = ImperialToMetric
        ElseIf SIUnits = Bar Then
            fac *= 100.0F
        End If
        newAtm /= fac
        nudAtm.Value = newAtm
    End Sub
#End Region 'Display Units

#Region "Annotation Menu Selection"
    Private Sub btnAnnFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnFont.Click
        If FontDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            AnnFontName = FontDialog.Font.Name
            ' Stored as the FontStyle enum text, for example "Bold, Italic".
            AnnFontType = FontDialog.Font.Style.ToString
            AnnFontSize = FontDialog.Font.SizeInPoints

            lblAnnFont.Text = AnnFontName & vbCrLf
            lblAnnFont.Text &= AnnFontType & vbCrLf
            lblAnnFont.Text &= AnnFontSize.ToString
        End If
    End Sub
#End Region 'Annotation Menu Selection

End Class
