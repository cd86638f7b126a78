Imports ZedGraph
Imports System.Xml
Imports System.IO

Public Class frmChart
    Dim dtName As String = ""
    Dim dtFile() As String
    Dim i As Integer
    Dim x As Double
    Dim y As Double
    Dim y2 As Double
    Dim Xmin As Double
    Dim Xmax As Double
    Dim Ymin As Double
    Dim Ymax As Double
    Dim Y2min As Double
    Dim Y2max As Double
    Dim xdiff As Double
    Dim ydiff As Double
    Dim y2diff As Double
    Public myPane As ZedGraph.GraphPane
    Dim AtmPress As Single = 0.0
    Dim AtmDefault As Single = 0.0
    Dim listP() As PointPairList
    Dim listT() As PointPairList
    Dim AnnTag As UShort = 0
    Dim CurveListIndex As UShort = 0
    Dim TimeScale As UInteger = 1

    ''' <summary>
    ''' Handlers are added after InitializeComponent, once zgControl exists.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler zgControl.MouseMoveEvent, AddressOf MouseMoveEvent
        AddHandler zgControl.PointValueEvent, AddressOf MyPointValueEvent
        AddHandler zgControl.MouseDoubleClick, AddressOf mouse_dblCLK
    End Sub

    Private Sub frmChart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = "cydaTo v" & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString("00") & "." & My.Application.Info.Version.Build.ToString("00") & "." & My.Application.Info.Version.Revision.ToString("0000")

        AnnCommentDeleted = False

        GetCommandLine(0)

        'Open any dt0 files given on the command line
        If NumArgs >= 1 AndAlso ArgArray(1) <> "" Then                     'Use first filename passed from command line
            ' Upper-cased so the ".DT" check does not depend on case.
            DT0.File = UCase(ArgArray(1))                               'Get filename from command line
            Dim ext As String = Microsoft.VisualBasic.Right(DT0.File, 4)
            ' Accepts names ending in ".DT" plus one digit, such as "LOG.DT0" or "LOG.DT7".
            If Microsoft.VisualBasic.Left(ext, 3) = ".DT" And IsNumeric(Microsoft.VisualBasic.Right(ext, 1)) Then
                If Not System.IO.File.Exists(DT0.File) Then                    'Does files exist?
                    MsgBox("Command Line File does not exist" & vbCrLf & DT0.File, MsgBoxStyle.Critical, "File Not Found")
                    DT0.File = ""                                               'No file exists, dont open it
                End If
            Else
                MsgBox("Command Line argument: " & DT0.File & _
                       vbCrLf & "is not a valid dtFileName", MsgBoxStyle.Critical, "Invalid dtFileName")
                DT0.File = ""
            End If
            If DT0.File <> "" Then                                          'If have a valid file then add to list
                ' LoadCmtFile, PColor and TColor run parallel to the file list, so every added
                ' file needs an entry in all three. The first file gets blue/red, the second
                ' lime/orange, any others black.
                frmOpenFiles.clstOpenFiles.Items.Add(DT0.File)             'Add filename to files to be read
                LoadCmtFile.Add(True)                                       'reset load comment
                PColor.Add(Color.Black)                                     'add colors to color list
                TColor.Add(Color.Black)
                If frmOpenFiles.clstOpenFiles.Items.Count = 1 Then
                    PColor(frmOpenFiles.clstOpenFiles.Items.Count - 1) = Color.Blue
                    TColor(frmOpenFiles.clstOpenFiles.Items.Count - 1) = Color.Red
                End If
                ' Only checked items are read by DisplayGraph.
                frmOpenFiles.clstOpenFiles.SetItemChecked(frmOpenFiles.clstOpenFiles.Items.Count - 1, True)
                frmOpenFiles.clstOpenFiles.SetSelected(frmOpenFiles.clstOpenFiles.Items.Count - 1, True)
            End If
        End If

        'Open another dt0 file given on the command line
        If NumArgs >= 2 AndAlso ArgArray(2) <> "" Then                     'Use second filename passed from command line
            DT0.File = UCase(ArgArray(2))                               'Get filename from command line
            Dim ext As String = Microsoft.VisualBasic.Right(DT0.File, 4)
            If Microsoft.VisualBasic.Left(ext, 3) = ".DT" And IsNumeric(Microsoft.VisualBasic.Right(ext, 1)) Then
                If Not System.IO.File.Exists(DT0.File) Then                    'Does files exist?
                    MsgBox("Command Line File does not exist" & vbCrLf & DT0.File, MsgBoxStyle.Critical, "File Not Found")
                    DT0.File = ""                                               'No file exists, dont open it
                End If
            Else
                MsgBox("Command Line argument: " & DT0.File & _
                       vbCrLf & "is not a valid dtFileName", MsgBoxStyle.Critical, "Invalid dtFileName")
                DT0.File = ""
            End If
            If DT0.File <> "" Then                                          'If have a valid file then add to list
                frmOpenFiles.clstOpenFiles.Items.Add(DT0.File)             'Add filename to files to be read
                LoadCmtFile.Add(True)                                       'reset load comment
                PColor.Add(Color.Black)                                     'add colors to color list
                TColor.Add(Color.Black)
                If frmOpenFiles.clstOpenFiles.Items.Count = 1 Then
                    PColor(frmOpenFiles.clstOpenFiles.Items.Count - 1) = Color.Blue
                    TColor(frmOpenFiles.clstOpenFiles.Items.Count - 1) = Color.Red
                ElseIf frmOpenFiles.clstOpenFiles.Items.Count = 2 Then
                    PColor(frmOpenFiles.clstOpenFiles.Items.Count - 1) = Color.Lime
                    TColor(frmOpenFiles.clstOpenFiles.Items.Count - 1) = Color.Orange
                End If
                frmOpenFiles.clstOpenFiles.SetItemChecked(frmOpenFiles.clstOpenFiles.Items.Count - 1, True)
                frmOpenFiles.clstOpenFiles.SetSelected(frmOpenFiles.clstOpenFiles.Items.Count - 1, True)
            End If
        End If

        'Read display units on command line
        If NumArgs >= 3 Then
            ' Display units range 0 to 5; anything else falls back to 0.
            My.Settings.myDisplayUnits = Val(ArgArray(3))
        End If
        If My.Settings.myDisplayUnits < 0 Or My.Settings.myDisplayUnits > 5 Then
            My.Settings.myDisplayUnits = 0
        End If
        SIUnits = Metric
        PRType = Absolute
        ' Codes 4–5 use Bar with a default of 0.93, codes 2–3 use Metric with 93, and codes 0–1
        ' use Imperial with 13.48851. Even codes are Gauge.
        If My.Settings.myDisplayUnits >= 4 Then
            SIUnits = Bar
            AtmDefault = 0.93
        ElseIf My.Settings.myDisplayUnits >= 2 Then         'cahnge back from kiloPa to hPA
            SIUnits = Metric
            AtmDefault = fAtmRedDeer
        Else
            SIUnits = Imperial
            AtmDefault = 13.48851
        End If
        If My.Settings.myDisplayUnits = 4 Or My.Settings.myDisplayUnits = 2 Or My.Settings.myDisplayUnits = 0 Then
            PRType = Gauge
        End If

        'Read Atmospheric Pressure from command line
        If NumArgs >= 4 Then
            AtmPress = Val(ArgArray(4))                                      'Read in atmospheric pressure and balidate that it is valid
        End If
        ' AtmPress starts at 0, so without a fourth argument, or with a value outside (0, 100],
        ' the default for the unit code is used.
        If AtmPress <= 0.0 Or AtmPress > 100 Then
            AtmPress = AtmDefault                                       'Default to standard atmosphere in Hg
        End If
        My.Settings.myAtm = AtmPress

        'Set some defaults
        If My.Settings.myDateFormat > 2 Then
            My.Settings.myDateFormat = 0
        End If
        My.Settings.myTimeFormat = 0
        If My.Settings.myTimeFormat > 1 Then
            My.Settings.myTimeFormat = 0
        End If
        If My.Settings.myTimeUnits > 3 Then
            My.Settings.myTimeUnits = 0
        End If
        If My.Settings.myDecPlaces > 6 Then
            My.Settings.myDecPlaces = 4
        End If
        ' Auto scaling is forced on at every start, so custom ranges from the last session are not
        ' reapplied.
        My.Settings.myPressAuto = True
        My.Settings.myTempAuto = True
        My.Settings.myTimeAuto = True
        My.Settings.Save()

        'Set up chart defauls
        lblMessage.Text = ""
        myPane = zgControl.GraphPane
        myPane.Title.FontSpec.Size = 6
        myPane.Title.Text = "dt Graph"
        myPane.Legend.FontSpec.Size = 6

        'Setup X axis
        myPane.XAxis.Title.FontSpec.Size = 6
        myPane.XAxis.Title.Text = "Time (hours)"
        myPane.XAxis.MajorGrid.IsVisible = True
        myPane.XAxis.Scale.FontSpec.Size = 6
        myPane.XAxis.Scale.Min = 0
        myPane.XAxis.Scale.Max = 10

        'Set up Y axis
        myPane.YAxis.Title.FontSpec.Size = 6
        myPane.YAxis.Title.Text = "Pressure ()"
        myPane.YAxis.Scale.FontSpec.FontColor = Color.Blue
        myPane.YAxis.Title.FontSpec.FontColor = Color.Blue
        myPane.YAxis.MajorTic.IsOpposite = False
        myPane.YAxis.MinorTic.IsOpposite = False
        myPane.YAxis.MajorGrid.IsZeroLine = False
        myPane.YAxis.Scale.Align = AlignP.Inside            'align labels to the inside
        myPane.YAxis.Scale.FontSpec.Size = 6
        myPane.YAxis.Scale.Min = -5
        myPane.YAxis.Scale.Max = 5

        'Set up Y2 (temp) axis
        myPane.Y2Axis.Title.FontSpec.Size = 6
        myPane.Y2Axis.Title.Text = "Temerature ()"
        myPane.Y2Axis.IsVisible = True
        myPane.Y2Axis.Scale.FontSpec.FontColor = Color.Red
        myPane.Y2Axis.Title.FontSpec.FontColor = Color.Red
        myPane.Y2Axis.MajorTic.IsOpposite = False
        myPane.Y2Axis.MinorTic.IsOpposite = False
        myPane.Y2Axis.MajorGrid.IsVisible = True
        myPane.Y2Axis.Scale.Align = AlignP.Inside
        myPane.Y2Axis.Scale.FontSpec.Size = 6
        myPane.Y2Axis.Scale.Min = -5
        myPane.Y2Axis.Scale.Max = 5

        'Setup scroll/zoom
        zgControl.IsShowHScrollBar = True
        zgControl.IsShowVScrollBar = True
        zgControl.IsAutoScrollRange = True
        zgControl.IsScrollY2 = True
        zgControl.IsShowPointValues = True
        zgControl.AxisChange()
        zgControl.Invalidate()

        ' Room for move offsets; DisplayGraph resizes this to the checked file count.
        ReDim MoveXOffset(10)

        If frmOpenFiles.clstOpenFiles.Items.Count > 0 Then
            DisplayGraph()                                                  'display graph on startup if any dt files given on command line
        End If

    End Sub
    ''' <summary>
    ''' After DisplayGraph the dashed delta marker is one object in GraphObjList, so a count above 1
    ''' means comment objects are present.
    ''' </summary>
    Private Sub frmChart_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Prompt to save comments when closing the app
        If zgControl.GraphPane.GraphObjList.Count > 1 Or AnnCommentDeleted Then
            If MsgBox("Save changes to annotation comments?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Save Changes") = MsgBoxResult.Yes Then
                SaveAnnotationComments()
            End If
        End If
    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click

        ' Starts the dialog with only the first file selected.
        If frmOpenFiles.clstOpenFiles.Items.Count > 0 Then
            For l As UShort = 0 To frmOpenFiles.clstOpenFiles.Items.Count - 1
                frmOpenFiles.clstOpenFiles.SetSelected(l, False)                                       'Reset selected status of all items
            Next
            frmOpenFiles.clstOpenFiles.SetSelected(0, True)
        End If

        frmOpenFiles.Changes = False
        frmOpenFiles.ShowDialog()                                                   'Show form and allow user to change files to be read

        ' Cancel or no change leaves the chart and its comments untouched.
        If frmOpenFiles.DialogResult = Windows.Forms.DialogResult.Cancel Then      'Do not chage or update if form is canceled
            Exit Sub
        End If
        If frmOpenFiles.Changes = False Then
            Exit Sub
        End If

        'Prompt to save comments
        If zgControl.GraphPane.GraphObjList.Count > 1 Or AnnCommentDeleted Then
            If MsgBox("Save changes to annotation comments before updating?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Save Changes") = MsgBoxResult.Yes Then
                SaveAnnotationComments()
            End If
        End If

        DisplayGraph()                                                          'Install displayed files and update graph

    End Sub

    Private Sub DisplayGraph()

        ' With nothing checked the current chart stays as it is.
        If frmOpenFiles.clstOpenFiles.CheckedItems.Count = 0 Then Exit Sub

        Xmin = 0
        Xmax = 0
        Ymin = 0
        Ymax = 0
        Y2min = 0
        Y2max = 0

        Dim ts As String = ""
        Dim ind As Integer
        Dim xtemp As Double
        Dim l As UShort = 0
        Dim n As UInteger
        Dim lp, lp2, lt, lt2 As PointPairList
        Dim li As LineItem
        Dim bDateSelected As Boolean = False

        'Check if x-axis has a new display format, if so display date time and set appropriate scale formats
        My.Settings.myTimeFormat = 0                                    'change dateTime settings to remember status
        ' Curves and graph objects are rebuilt from scratch on every redraw; comments come back
        ' only through AnnotateExistingComments.
        myPane.CurveList.Clear()
        zgControl.GraphPane.GraphObjList.Clear()
        If My.Settings.myTimeFormat = 1 Then
            My.Settings.myTimeUnits = 0
            bDateSelected = True
            myPane.XAxis.Type = AxisType.Date
            myPane.XAxis.Scale.Format = "HH:mm:ss"
            myPane.XAxis.Scale.MajorUnit = DateUnit.Minute
            myPane.XAxis.Scale.MinorUnit = DateUnit.Second
        Else
            bDateSelected = False                                               'Make sure date is deselected
            myPane.XAxis.Type = AxisType.Linear
            myPane.XAxis.Scale.Format = "#0"                              'Fix graph when switching from date/real time to relative time 
        End If

        lp = New PointPairList                                          'Set up PointPairList and Annotation
        lt = New PointPairList                                          'List of pressures for each file
        lp2 = New PointPairList
        lt2 = New PointPairList
        ' listP, listT, bOn and delta are indexed like CheckedItems. ReDim Preserve keeps the move
        ' offsets already made while fitting the number of checked files.
        ReDim listP(frmOpenFiles.clstOpenFiles.CheckedItems.Count - 1)
        ReDim listT(frmOpenFiles.clstOpenFiles.CheckedItems.Count - 1)   'List of temperatures for each file
        Dim batOn As UInteger = 0
        Dim bOn() As UInteger
        Dim delta() As UInteger                                         'Offset index time for each file
        ReDim bOn(frmOpenFiles.clstOpenFiles.CheckedItems.Count - 1)
        ReDim delta(frmOpenFiles.clstOpenFiles.CheckedItems.Count - 1)
        ReDim Preserve MoveXOffset(frmOpenFiles.clstOpenFiles.CheckedItems.Count - 1)
        ReDim dtFile(frmOpenFiles.clstOpenFiles.CheckedItems.Count - 1)

        Dim LineColor As Color = Nothing
        Dim PressColor As Color = Nothing
        Dim TempColor As Color = Nothing
        Dim Y2AxisColor As Color = Nothing

        lp.Clear()
        lt.Clear()
        lp2.Clear()
        lt2.Clear()

        'Set up some defaults
        LineColor = Color.Blue
        PressColor = Color.Red
        Y2AxisColor = Color.Lime
        TempColor = Color.Orange

        For l = 0 To frmOpenFiles.clstOpenFiles.CheckedItems.Count - 1          'Get new graph points
            ' The clone gives each file its own list, so the curves do not share one set of
            ' points.
            listP(l) = lp.Clone
            listT(l) = lt.Clone
            listP(l).Clear()
            listT(l).Clear()
        Next

        'Set up time delta
        TimeScale = 1                                                   'Delta in seconds
        If My.Settings.myTimeUnits = 0 Or bDateSelected = True Then
            TimeScale = 1 'seconds                                       'Used when scaling the spacing of the delta for multiple data files
            DeltaFormat = "#0"
        ElseIf My.Settings.myTimeUnits = 1 Then
            TimeScale = 60 'minutes
            DeltaFormat = "#0.00"
        ElseIf My.Settings.myTimeUnits = 2 Then
            TimeScale = 3600 'hours
            DeltaFormat = "#0.0000"
        ElseIf My.Settings.myTimeUnits = 3 Then
            TimeScale = 86400 'days
            DeltaFormat = "#0.0000"
        End If
        myPane.XAxis.Scale.Format = DeltaFormat

        'Set up display format for P & T
        DecFormat = "#0."                                               'String used to set display format
        For l = 1 To My.Settings.myDecPlaces                                'Set up decimal places to the right of the .
            DecFormat = DecFormat & "0"
        Next

        'Read in file; get battery on time for aligning delta
        For l = 0 To frmOpenFiles.clstOpenFiles.CheckedItems.Count - 1
            DT0.File = frmOpenFiles.clstOpenFiles.CheckedItems(l)               'Get dT0 filename
            If DT0.File <> "" Then
                GetDTInfo(DT0, ErrMess)
                If ErrMess <> "" Then
                    MsgBox("Error reading file: " & DT0.File, MsgBoxStyle.Critical, "File Error")
                    DT0.File = ""
                    SetDT0Defaults(DT0)
                End If
                bOn(l) = DT0.BatteryOn                          'Battery on time
                If l = 0 Or DT0.BatteryOn < batOn Then           'Find earliest Battery on time
                    batOn = DT0.BatteryOn
                End If
            End If
        Next
        For l = 0 To frmOpenFiles.clstOpenFiles.CheckedItems.Count - 1          'Get delta time in seconds
            If My.Settings.myLoadDelta0 = True Then                             'If "Load delta" is checked
                delta(l) = 0                                                    'Set to 0
            Else
                ' batOn is the earliest battery-on time of all checked files, so each delta is
                ' zero or positive. Example: battery-on times 1000 and 1300 give deltas 0 and 300
                ' seconds.
                delta(l) = bOn(l) - batOn
            End If
        Next
        ' MoveFileNum is 1-based, and only that file's entry in MoveXOffset is applied here. The
        ' offset is in X axis units and becomes seconds through TimeScale. delta is unsigned, so
        ' it can never go below zero. When a backward move is larger than the file's delta, the
        ' file is pinned at 0 and every other file is pushed forward by the excess instead.
        ' Example: delta 20 s, offset -0.5 minutes gives 30 s; 30 > 20, so this file goes to 0 and
        ' the others gain 10 s. A number past the checked files, after fewer are checked, is not applied.
        If MoveFileNum > 0 And MoveFileNum <= frmOpenFiles.clstOpenFiles.CheckedItems.Count Then    'Use a value greater than zero to start the amount that will allow you yo move backwards
            If MoveXOffset(MoveFileNum - 1) < 0 Then                                          'If move X is negative
                If Math.Abs(Int(MoveXOffset(MoveFileNum - 1) * TimeScale)) > delta(MoveFileNum - 1) Then    'Is the amount backwards move too big?
                    For l = 0 To frmOpenFiles.clstOpenFiles.CheckedItems.Count - 1      'Move the other files forward, limit indexing
                        If l <> MoveFileNum - 1 Then
                            delta(l) = delta(l) + (Math.Abs(Int(MoveXOffset(MoveFileNum - 1) * TimeScale)) - delta(MoveFileNum - 1))

                        Else
                            delta(l) = 0
                        End If
                    Next
                Else
                    delta(MoveFileNum - 1) = delta(MoveFileNum - 1) + Int(MoveXOffset(MoveFileNum - 1) * TimeScale)
                End If
            ElseIf MoveXOffset(MoveFileNum - 1) > 0 Then
                delta(MoveFileNum - 1) = delta(MoveFileNum - 1) + Int(MoveXOffset(MoveFileNum - 1) * TimeScale)

            End If
        End If

        'Read in each file
        For l = 0 To frmOpenFiles.clstOpenFiles.CheckedItems.Count - 1
            ' DT0 is a single shared structure, so each file's header is read again just before
            ' its data.
            DT0.File = frmOpenFiles.clstOpenFiles.CheckedItems(l)               'Get dT0 filename
            If DT0.File <> "" Then
                GetDTInfo(DT0, ErrMess)
                If ErrMess <> "" Then
                    MsgBox("Error reading file: " & DT0.File, MsgBoxStyle.Critical, "File Error")
                    DT0.File = ""
                    SetDT0Defaults(DT0)
                    lblMessage.Text = ""
                    Exit Sub
                End If
            End If

            dtFile(l) = DT0.File
            lblMessage.Text = "Reading file: " & DT0.File & ", please wait..."
            lblMessage.Refresh()

            'Read data file
            Dim BR As BinaryReader
            Dim FS As FileStream
            FS = New FileStream(DT0.File, FileMode.Open, FileAccess.Read)
            BR = New BinaryReader(FS)
            ' ReadDTFile takes the tool type, sample rate and time offset through shared state, so
            ' these must be set before the call. A serial number starting with "P" clears
            ' StrainTool.
            StrainTool = True
            If Microsoft.VisualBasic.Left(DT0.SerialNum, 1) = "P" Then StrainTool = False
            SamplesPerSec = DT0.SampPerSec
            DeltaOffset = delta(l)
            ' On a read failure the whole redraw stops, keeping only the curves added so far.
            If ReadDTFile(BR) = False Then
                MsgBox("Error reading " & DT0.File, MsgBoxStyle.Critical, "File Read Error")
                lblMessage.Text = ""
                BR.Close()
                FS.Close()
                Exit Sub
            End If
            BR.Close()
            FS.Close()

            'Put current file data into list for plotting & annotations
            ind = l + 1
            ts = ind.ToString("(#0)")
            ' The first file seeds the ranges from its first sample. Later files widen X here, and
            ' the sample loop widens pressure and temperature across all files. Row 0 of Data is
            ' time in seconds, row 1 pressure, row 2 temperature.
            If l = 0 Then
                myPane.Title.Text = ts & ": " & DT0.File
                Xmin = DT0.Data(0, 0) / TimeScale
                Xmax = DT0.Data(0, DT0.NumSamples - 1) / TimeScale
                Ymin = DT0.Data(1, 0)
                Ymax = Ymin
                Y2min = DT0.Data(2, 0)
                Y2max = Y2min
            Else
                myPane.Title.Text = myPane.Title.Text & vbCrLf & ts & ": " & DT0.File
                Xmin = Math.Min(DT0.Data(0, 0) / TimeScale, Xmin)
                Xmax = Math.Max(DT0.Data(0, DT0.NumSamples - 1) / TimeScale, Xmax)
            End If
            For n = 0 To DT0.NumSamples - 1
                If bDateSelected Then
                    ' In date mode the raw seconds are added to 1970-01-01 00:00:00 as an XDate.
                    listP(l).Add(New XDate(1970, 1, 1, 0, 0, DT0.Data(0, n)), DT0.Data(1, n))
                    listT(l).Add(New XDate(1970, 1, 1, 0, 0, DT0.Data(0, n)), DT0.Data(2, n))
                Else
                    listP(l).Add(DT0.Data(0, n) / TimeScale, DT0.Data(1, n))
                    listT(l).Add(DT0.Data(0, n) / TimeScale, DT0.Data(2, n))
                End If
                Ymin = Math.Min(DT0.Data(1, n), Ymin)
                Ymax = Math.Max(DT0.Data(1, n), Ymax)
                Y2min = Math.Min(DT0.Data(2, n), Y2min)
                Y2max = Math.Max(DT0.Data(2, n), Y2max)
            Next
            ' Pressure then temperature is added for each file, so file l owns curves 2l and 2l+1.
            ' The Tag holds that index, and the comment tags rely on it. Legend names look like
            ' "P(1)" and "T(1)".
            li = myPane.AddCurve("P" & ts, listP(l), PColor(frmOpenFiles.clstOpenFiles.CheckedIndices(l)), SymbolType.None)
            li = myPane.AddCurve("T" & ts, listT(l), TColor(frmOpenFiles.clstOpenFiles.CheckedIndices(l)), SymbolType.None)
            li.IsY2Axis = True
            myPane.CurveList(l * 2).Tag = l * 2                     'Set index to primary curve
            myPane.CurveList(l * 2 + 1).Tag = l * 2 + 1             'set index to secondary curve
        Next

        'Update XAxes grid to show time
        myPane.XAxis.MajorGrid.IsVisible = True
        myPane.XAxis.Scale.MagAuto = False
        myPane.YAxis.Scale.MagAuto = False
        myPane.Y2Axis.Scale.MagAuto = False

        'Update X axis label
        ts = DeltaFormat
        If My.Settings.myTimeUnits = 0 Or bDateSelected = True Then
            ts = ts & " Seconds)"
        ElseIf My.Settings.myTimeUnits = 1 Then
            ts = ts & " Minutes)"
        ElseIf My.Settings.myTimeUnits = 2 Then
            ts = ts & " Hours)"
        ElseIf My.Settings.myTimeUnits = 3 Then
            ts = ts & " Days)"
        End If
        ' The unit word is appended to the numeric format as literal text. Example: Xmax 12.5 in
        ' hours gives "Time (12.5000 Hours)".
        myPane.XAxis.Title.Text = "Time (" & Xmax.ToString(ts)

        'Update Y axes label 
        myPane.YAxis.Title.Text = "Pressure (" & PressUnits(My.Settings.myDisplayUnits) & ")"
        myPane.Y2Axis.Title.Text = "Temperature (" & TempUnits(My.Settings.myDisplayUnits) & ")"

        ' Raw data ranges are recorded before the 10% padding and before any custom range replaces
        ' them.
        TimeMin = Xmin
        TimeMax = Xmax
        PressMin = Ymin
        PressMax = Ymax
        TempMin = Y2min
        TempMax = Y2max

        'Custom settings for axis
        If My.Settings.myTimeAuto = False Then
            _isZooming = True
            Xmin = My.Settings.myTimeMin
            Xmax = My.Settings.myTimeMax
        End If
        ' Auto ranges get 10% padding on each side. Example: pressure 100 to 200 becomes 90 to
        ' 210. Flat data gets no padding. A custom range disables padding and sets _isZooming.
        xtemp = (Ymax - Ymin) * 0.1
        If My.Settings.myPressAuto = False Then
            _isZooming = True
            Ymin = My.Settings.myPressMin
            Ymax = My.Settings.myPressMax
        Else
            Ymin = Ymin - xtemp
            Ymax = Ymax + xtemp
        End If
        xtemp = (Y2max - Y2min) * 0.1
        If My.Settings.myTempAuto = False Then
            _isZooming = True
            Y2min = My.Settings.myTempMin
            Y2max = My.Settings.myTempMax
        Else
            Y2min = Y2min - xtemp
            Y2max = Y2max + xtemp
        End If

        If My.Settings.myTimeAuto = True And My.Settings.myPressAuto = True And My.Settings.myTempAuto = True Then
            _isZooming = False
        End If

        If bDateSelected Then
            Me.Xmin = New XDate(1970, 1, 1, 0, 0, Xmin)
            Me.Xmax = New XDate(1970, 1, 1, 0, 0, Xmax)
        End If
        myPane.XAxis.Scale.Min = Xmin
        myPane.XAxis.Scale.Max = Xmax
        myPane.YAxis.Scale.Min = Ymin
        myPane.YAxis.Scale.Max = Ymax
        myPane.Y2Axis.Scale.Min = Y2min
        myPane.Y2Axis.Scale.Max = Y2max
        ' These spans are kept so SaveAnnotationComments can turn positions into fractions; they
        ' reflect this redraw, not later zooming.
        xdiff = Xmax - Xmin
        ydiff = Ymax - Ymin
        y2diff = Y2max - Y2min

        'Create a static delta marker
        Dim LineXvalue As Double = Xmin + ((Xmax - Xmin) / 2)
        Dim m1 As ZedGraph.LineObj = New ZedGraph.LineObj(Color.Black, LineXvalue, myPane.YAxis.Scale.Min, LineXvalue, myPane.YAxis.Scale.Max)
        m1.Line.Style = Drawing2D.DashStyle.Dash
        m1.ZOrder = ZOrder.E_BehindCurves                               'Behind the curves, so a point under it still shows its value
        myPane.GraphObjList.Add(m1)

        'Setup scroll/zoom
        zgControl.IsShowHScrollBar = True
        zgControl.IsShowVScrollBar = True
        zgControl.IsAutoScrollRange = True
        zgControl.IsScrollY2 = True
        zgControl.IsShowPointValues = True
        zgControl.AxisChange()
        zgControl.Invalidate()
        ' Comments are re-added after the marker so the marker stays at index 0.
        AnnotateExistingComments()                                         'Re-annotate existing comments
        lblMessage.Text = ""
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        My.Settings.Save()
        ' Close runs the FormClosing save prompt before End stops the program.
        Me.Close()
        End
    End Sub

    Private Sub SettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsToolStripMenuItem.Click
        frmGraphSettings.Changes = False
        frmGraphSettings.ShowDialog()

        If frmGraphSettings.DialogResult = Windows.Forms.DialogResult.Cancel Then      'Do not chage or update if form is canceled
            Exit Sub
        End If
        If frmGraphSettings.Changes = False Then
            Exit Sub
        End If

        'Prompt to save comments
        If zgControl.GraphPane.GraphObjList.Count > 1 Or AnnCommentDeleted Then
            If MsgBox("Save changes to annotation comments before updating?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Save Changes") = MsgBoxResult.Yes Then
                SaveAnnotationComments()
            End If
        End If

        DisplayGraph()                                                          'Install displayed files and update graph

    End Sub

    Private Sub zgControl_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles zgControl.MouseClick
    End Sub
    ''' <summary>
    ''' Clears all drag state. Returning False leaves ZedGraph's own mouse-up handling in place.
    ''' </summary>
    Private Function MouseUpEvent(ByVal sender As ZedGraphControl, ByVal e As MouseEventArgs) As Boolean Handles zgControl.MouseUpEvent
        ZGmouseDown = False
        CurveEditStat.MoveData = False
        CurveEditStat.MouseDown = False
        _isDragging = False

    End Function

    Private Function MouseDownEvent(ByVal sender As ZedGraphControl, ByVal e As MouseEventArgs) As Boolean Handles zgControl.MouseDownEvent

        Dim pane As ZedGraph.GraphPane = zgControl.GraphPane
        Dim g As Graphics = Me.CreateGraphics

        Dim pt2 As New PointF(e.X, e.Y)
        Dim nearestObj As Object = Nothing

        Dim scaleX As Double = pane.Chart.Rect.Right - pane.Chart.Rect.Left
        Dim scaleY As Double = pane.Chart.Rect.Bottom - pane.Chart.Rect.Top
        Dim shiftX As Double = pane.Chart.Rect.Left
        Dim shiftY As Double = pane.Chart.Rect.Bottom                       'Changes to ensure mouse co-ords are in pixels from bottom
        Dim PaneCoord As New PointF
        Dim XmaxRange As Double
        Dim YmaxRange As Double
        Dim Y2maxRange As Double
        Dim XmaxMin As Double
        Dim YmaxMin As Double
        Dim Y2maxMin As Double
        Dim ind As Integer
        Dim IndexX As Integer
        Dim ptIndex As Integer
        Dim curve As CurveItem
        Dim ArrowObject As ArrowObj
        Dim AxisCorr As ZedGraph.Location
        Dim Yint As Double
        Dim Xint As Double
        Dim Xvalue As Integer
        Dim Yvalue As Integer

        ' Fraction of the chart rectangle, with Y measured up from the bottom edge. Example: left
        ' 50, width 400, click at x 250 gives 0.5.
        PaneCoord.X = (e.X - shiftX) / scaleX
        PaneCoord.Y = (shiftY - e.Y) / scaleY
        XmaxMin = pane.XAxis.Scale.Min
        YmaxMin = pane.YAxis.Scale.Min
        Y2maxMin = pane.Y2Axis.Scale.Min
        XmaxRange = pane.XAxis.Scale.Max - pane.XAxis.Scale.Min
        YmaxRange = pane.YAxis.Scale.Max - pane.YAxis.Scale.Min
        Y2maxRange = pane.Y2Axis.Scale.Max - pane.Y2Axis.Scale.Min

        'If mouse is moved, determine what objects its on or has moved to:
        'Get text boxes, arrows and other graph objects
        If sender.Cursor = Cursors.Hand Then                                'If user is dragging the mouse
            ZGmouseDown = True
            _isDragging = True
            pane.ReverseTransform(e.Location, MouseXstart, IndexX, MouseYstart, MouseY2start)
            If pane.FindNearestObject(New PointF(e.X, e.Y), g, NearestObj, ObjIndex) Then
                MainModule.ObjectIndex = ObjIndex                           'store the object index to MainModule
                ' A text box is assumed to be followed directly by its arrow. The arrow's size is
                ' adjusted by the text offset from the mouse, in the Y or Y2 scale matching the
                ' text's coordinate frame.
                If pane.GraphObjList(ObjIndex).GetType Is GetType(TextObj) Then               'Graph object selected is a text box
                    ObjType = "Text"                                'store object type selected by user for dragging, 
                    'needed to restore their Y-scaleAxis location.
                    ArrowHstart = pane.GraphObjList(ObjectIndex + 1).Location.Height
                    ArrowWstart = pane.GraphObjList(ObjectIndex + 1).Location.Width
                    If pane.GraphObjList(ObjectIndex).Location.CoordinateFrame = CoordType.AxisXYScale Then             'Don't need to correct the scale axis types
                        ArrowHstart += pane.GraphObjList(ObjectIndex).Location.Y1 - MouseYstart    'Correct height by subtracting offset for past object locatioin found
                        ArrowWstart += pane.GraphObjList(ObjectIndex).Location.X1 - MouseXstart
                    Else                                                    'Need to reverse correct the X & Y2Axis objects
                        ArrowHstart += pane.GraphObjList(ObjectIndex).Location.Y1 - MouseY2start
                        ArrowWstart += pane.GraphObjList(ObjectIndex).Location.X1 - MouseXstart
                    End If
                ElseIf pane.GraphObjList(ObjIndex).GetType Is GetType(ArrowObj) Then          'else, if arrow object
                    ArrowObject = zgControl.GraphPane.GraphObjList(ObjIndex)
                    AxisCorr = ArrowObject.Location                        'AxisCorr set to the location Height, Width, CoordPoint, etc
                    Yint = ArrowObject.Location.Y2
                    Xint = ArrowObject.Location.X2
                    ' Converts the arrow head back to pixels, with +0.5 for rounding. Example: X
                    ' range 0 to 10, chart left 50 and width 400, head at 5 gives 250. Arrows in
                    ' the Y2 frame use the temperature range.
                    Xvalue = Int((Xint - XmaxMin) / XmaxRange * scaleX + shiftX + 0.5)
                    Yvalue = Int(shiftY - (Yint - YmaxMin) / YmaxRange * scaleY + 0.5)   'ArrowObject's Y-value 
                    If pane.GraphObjList(ObjectIndex).Location.CoordinateFrame = CoordType.AxisXY2Scale Then
                        Yvalue = Int(shiftY - (Yint - Y2maxMin) / Y2maxRange * scaleY + 0.5)   'ArrowObject's Y-value 
                    End If

                    'Find curve that the selected arrowhead belongs to
                    CurveIndex = -1                           'Set CurveIndex to -1 (not found) 
                    nearestObj = Nothing                      'FindNearestPoint takes it as a CurveItem, not the arrow found above
                    For ind = 0 To pane.CurveList.Count - 1  'step through curves
                        curve = pane.CurveList(ind)
                        If pane.FindNearestPoint(New PointF(Xvalue, Yvalue), pane.CurveList(ind), nearestObj, ptIndex) _
                        AndAlso (pane.CurveList(ind).IsY2Axis And AxisCorr.CoordinateFrame = ZedGraph.CoordType.AxisXY2Scale _
                        Or Not pane.CurveList(ind).IsY2Axis And AxisCorr.CoordinateFrame = ZedGraph.CoordType.AxisXYScale) Then
                            CurveIndex = ind                      'mark last curve where arrow is found
                        End If
                    Next

                    'Arrowhead on no curve, or on a curve of the wrong axis, is not moved
                    ObjType = "Arrow"
                    If CurveIndex < 0 OrElse pane.CurveList(CurveIndex).IsY2Axis And AxisCorr.CoordinateFrame = ZedGraph.CoordType.AxisXYScale OrElse _
                    Not pane.CurveList(CurveIndex).IsY2Axis And AxisCorr.CoordinateFrame = ZedGraph.CoordType.AxisXY2Scale Then
                        ObjType = ""                            'change objType to NOT AN ARROW OBJECT (prevent error encountered in mouse move event)
                        zgControl.Cursor = Cursors.Default
                    End If

                Else        'if not arrow or text object
                    ObjType = ""
                    zgControl.Cursor = Cursors.Default
                End If
            End If
        End If
        g.Dispose()
        ' A drag of a comment is not also a ZedGraph zoom or pan.
        Return _isDragging
    End Function

    ''' <summary>
    ''' During a drag that MouseDownEvent started, a text and the tail of its arrow follow the mouse
    ''' while the arrowhead stays on its point, or an arrowhead moves to the point of curve
    ''' CurveIndex nearest the mouse, and its text follows that point. Otherwise the delta marker
    ''' moves to the mouse's X, and the hand shows over a comment. True keeps ZedGraph from acting
    ''' on the same move.
    ''' </summary>
    Private Function MouseMoveEvent(ByVal sender As ZedGraphControl, ByVal e As MouseEventArgs) As Boolean
        Dim pane As GraphPane = zgControl.GraphPane
        Dim mx, mx2, my, my2 As Double
        pane.ReverseTransform(New PointF(e.X, e.Y), mx, mx2, my, my2)
        If _isDragging Then
            If ObjType = "Text" Then
                Dim arrow As GraphObj = pane.GraphObjList(ObjectIndex + 1)
                Dim ystart As Double = MouseYstart
                If arrow.Location.CoordinateFrame = CoordType.AxisXY2Scale Then
                    my = my2
                    ystart = MouseY2start
                End If
                pane.GraphObjList(ObjectIndex).Location.X = mx
                pane.GraphObjList(ObjectIndex).Location.Y = my
                arrow.Location.X = mx
                arrow.Location.Y = my
                arrow.Location.Width = ArrowWstart - (mx - MouseXstart)
                arrow.Location.Height = ArrowHstart - (my - ystart)
            ElseIf ObjType = "Arrow" Then
                Dim curve As CurveItem = pane.CurveList(CurveIndex)
                Dim iPt As Integer = 0
                For n As Integer = 1 To curve.NPts - 1
                    If Math.Abs(curve.Points(n).X - mx) < Math.Abs(curve.Points(iPt).X - mx) Then iPt = n
                Next
                Dim arrow As GraphObj = pane.GraphObjList(ObjectIndex)
                arrow.Location.Width = curve.Points(iPt).X - arrow.Location.X
                arrow.Location.Height = curve.Points(iPt).Y - arrow.Location.Y
                Dim txt As TextObj = pane.GraphObjList(ObjectIndex - 1)
                Dim tag() As String = txt.Tag.Split(".")
                txt.Text = CommentText(curve, iPt, CommentOf(txt), tag(1))
                txt.Tag = tag(0) & "." & tag(1) & "." & PointDelta(curve, iPt)
            End If
            zgControl.Refresh()
            Return True
        End If
        If pane.GraphObjList.Count > 0 AndAlso TypeOf pane.GraphObjList(0) Is LineObj AndAlso pane.Chart.Rect.Contains(e.Location) Then
            pane.GraphObjList(0).Location.X = mx
            pane.GraphObjList(0).Location.Y = pane.YAxis.Scale.Min
            pane.GraphObjList(0).Location.Height = pane.YAxis.Scale.Max - pane.YAxis.Scale.Min
            zgControl.Invalidate()
        End If
        Dim ind As Integer = zgControl.MouseOverObject(New PointF(e.X, e.Y))
        If ind > 0 AndAlso (TypeOf pane.GraphObjList(ind) Is TextObj Or TypeOf pane.GraphObjList(ind) Is ArrowObj) Then
            zgControl.Cursor = Cursors.Hand
            Return True
        End If
        Return False
    End Function

    Private Function MyPointValueEvent(ByVal sender As ZedGraphControl, ByVal pane As GraphPane, ByVal curve As CurveItem, ByVal iPt As Integer) As String
        Return curve.Label.Text & ": " & PointValue(curve, iPt) & vbCrLf & "Time: " & curve.Points(iPt).X.ToString(DeltaFormat)
    End Function

    ''' <summary>
    ''' A double-click near a point of a curve asks for a comment on that point and puts it a tenth
    ''' of the axis span above the point.
    ''' </summary>
    Private Sub mouse_dblCLK(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim pane As GraphPane = zgControl.GraphPane
        Dim curve As CurveItem = Nothing
        Dim iPt As Integer
        If Not pane.FindNearestPoint(e.Location, curve, iPt) Then Exit Sub
        Dim cmt As String = ""
        Dim fmt As UShort = 0
        If Not AskComment(curve, iPt, cmt, fmt) Then Exit Sub
        Dim span As Double = pane.YAxis.Scale.Max - pane.YAxis.Scale.Min
        If curve.IsY2Axis Then span = pane.Y2Axis.Scale.Max - pane.Y2Axis.Scale.Min
        AddComment(curve, iPt, cmt, fmt, curve.Points(iPt).X, curve.Points(iPt).Y + span / 10)
        zgControl.Refresh()
    End Sub

    ''' <summary>
    ''' Shows frmComment near the mouse for point iPt of curve, starting from cmt and fmt. Save gives
    ''' True with the new comment and format in cmt and fmt; Cancel gives False.
    ''' </summary>
    Private Function AskComment(ByVal curve As CurveItem, ByVal iPt As Integer, ByRef cmt As String, ByRef fmt As UShort) As Boolean
        Using frm As New frmComment
            frm.lblPointInfo.Text = MyPointValueEvent(zgControl, zgControl.GraphPane, curve, iPt)
            frm.cboComment.Text = cmt
            frm.cmtFmt = fmt
            frm.Location = Control.MousePosition
            If frm.ShowDialog() <> Windows.Forms.DialogResult.OK Then Return False
            cmt = frm.cboComment.Text
            fmt = frm.cmtFmt
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Adds a comment as a text at x, y followed by its arrow to point iPt of curve, both in the Y
    ''' or Y2 axis frame of the curve. The text's Tag is the curve's Tag, the format and the delta,
    ''' joined by dots, as SaveAnnotationComments reads it.
    ''' </summary>
    Private Sub AddComment(ByVal curve As CurveItem, ByVal iPt As Integer, ByVal cmt As String, ByVal fmt As UShort, ByVal x As Double, ByVal y As Double)
        Dim frame As CoordType = CoordType.AxisXYScale
        If curve.IsY2Axis Then frame = CoordType.AxisXY2Scale
        Dim txt As New TextObj(CommentText(curve, iPt, cmt, fmt), x, y, frame, AlignH.Center, AlignV.Bottom)
        Dim style As String = My.Settings.myAnnFontType
        txt.FontSpec = New FontSpec(My.Settings.myAnnFontName, My.Settings.myAnnFontSize, Color.Black, style.Contains("Bold"), style.Contains("Italic"), style.Contains("Underline"))
        txt.Tag = curve.Tag & "." & fmt & "." & PointDelta(curve, iPt)
        Dim arrow As New ArrowObj(Color.Black, 8, x, y, curve.Points(iPt).X, curve.Points(iPt).Y)
        arrow.Location.CoordinateFrame = frame
        zgControl.GraphPane.GraphObjList.Add(txt)
        zgControl.GraphPane.GraphObjList.Add(arrow)
    End Sub

    ''' <summary>
    ''' The lines that the format asks for, joined by vbCrLf: 1 the comment, 2 the point's value, 4
    ''' its delta time.
    ''' </summary>
    Private Function CommentText(ByVal curve As CurveItem, ByVal iPt As Integer, ByVal cmt As String, ByVal fmt As UShort) As String
        Dim lines As New List(Of String)
        If (fmt And 1) <> 0 Then lines.Add(cmt)
        If (fmt And 2) <> 0 Then lines.Add(PointValue(curve, iPt))
        If (fmt And 4) <> 0 Then lines.Add(DeltaToHMS(PointDelta(curve, iPt), 1))
        Return String.Join(vbCrLf, lines)
    End Function

    ''' <summary>
    ''' The comment of a text, its first line when its format holds one.
    ''' </summary>
    Private Function CommentOf(ByVal txt As TextObj) As String
        If (Val(txt.Tag.Split(".")(1)) And 1) = 0 Then Return ""
        Return Split(txt.Text, vbCrLf)(0)
    End Function

    Private Function PointValue(ByVal curve As CurveItem, ByVal iPt As Integer) As String
        If curve.IsY2Axis Then Return curve.Points(iPt).Y.ToString(DecFormat) & " " & TempUnits(My.Settings.myDisplayUnits)
        Return curve.Points(iPt).Y.ToString(DecFormat) & " " & PressUnits(My.Settings.myDisplayUnits)
    End Function

    ''' <summary>
    ''' The point's time in whole seconds after the first sample of its own file, which does not
    ''' change when the file is moved or the time units change.
    ''' </summary>
    Private Function PointDelta(ByVal curve As CurveItem, ByVal iPt As Integer) As UInteger
        Return CUInt((curve.Points(iPt).X - curve.Points(0).X) * TimeScale)
    End Function

    ''' <summary>
    ''' Keeps a 10-pixel margin on every side of the chart.
    ''' </summary>
    Private Sub SetSize()                                               'Ensures ZedGraph fits and adjusts with the resized form
        zgControl.Location = New Point(10, 10)
        zgControl.Size = New Size(Me.ClientRectangle.Width - 20, Me.ClientRectangle.Height - 20)
    End Sub
    Private Sub MyContextMenuBuilder(ByVal control As ZedGraphControl, ByVal menu As ContextMenuStrip, ByVal mousePt As Point, ByVal objState As ZedGraphControl.ContextMenuObjectState) Handles zgControl.ContextMenuBuilder
        ' Move items appear only with two or more checked files; StartMove decides between Start
        ' and Complete/Cancel.
        If frmOpenFiles.clstOpenFiles.CheckedItems.Count > 1 Then                                       'Can only move data with multiple datafiles
            If StartMove = False Then
                Dim MoveData As New ToolStripMenuItem()                                                 'Add menu item to allow range of data to be selected
                MoveData.Name = "start-move-point"
                MoveData.Tag = "start-move-point"
                MoveData.Text = "Start Move Point"
                AddHandler MoveData.Click, AddressOf StartMoveData                                      'StartMoveData
                menu.Items.Add(MoveData)
            Else                                                                                        'If a move has already been started
                Dim CompleteMoveItem As New ToolStripMenuItem()                                         'Allows move point to be completed
                CompleteMoveItem.Name = "complete-move-point"
                CompleteMoveItem.Tag = "complete-move-point"
                CompleteMoveItem.Text = "Complete Move Point"
                AddHandler CompleteMoveItem.Click, AddressOf CompleteMoveData
                menu.Items.Add(CompleteMoveItem)
                Dim CancelMoveItem As New ToolStripMenuItem()                                           'Allows move point to be cancelled
                CancelMoveItem.Name = "cancel-move-point"
                CancelMoveItem.Tag = "cancel-move-point"
                CancelMoveItem.Text = "Cancel Move Point"
                AddHandler CancelMoveItem.Click, AddressOf CancelMoveData
                menu.Items.Add(CancelMoveItem)
            End If
        End If
        ' Index 0 is the delta marker, so only objects after it offer Delete and Edit.
        If zgControl.MouseOverObject > 0 Then                           'Allows comment to be deleted
            Dim DeleteCommentItem As New ToolStripMenuItem()
            DeleteCommentItem.Name = "delete-comment"
            DeleteCommentItem.Tag = "delete-comment"
            DeleteCommentItem.Text = "Delete Comment"
            AddHandler DeleteCommentItem.Click, AddressOf DeleteComment
            menu.Items.Add(DeleteCommentItem)
        End If
        If zgControl.MouseOverObject > 0 Then                           'Allows comment to be edited
            Dim EditCommentItem As New ToolStripMenuItem()
            EditCommentItem.Name = "edit-comment"
            EditCommentItem.Tag = "edit-comment"
            EditCommentItem.Text = "Edit Comment"
            AddHandler EditCommentItem.Click, AddressOf EditComment
            menu.Items.Add(EditCommentItem)
        End If
    End Sub

    ''' <summary>
    ''' Records the marker's X position in axis units as the start of a move.
    ''' </summary>
    Private Sub StartMoveData()
        Dim l As UShort = 0
        For l = 0 To zgControl.GraphPane.GraphObjList.Count - 1
            If TypeOf zgControl.GraphPane.GraphObjList.Item(l) Is LineObj Then              'If I find the delta marker line, record its X-offset to MoveXStart
                StartMove = True
                MoveXStart = zgControl.GraphPane.GraphObjList.Item(l).Location.X
                Exit For
            End If
        Next
    End Sub

    Private Sub CompleteMoveData()
        Dim l As UShort = 0
        For l = 0 To zgControl.GraphPane.GraphObjList.Count - 1
            If TypeOf zgControl.GraphPane.GraphObjList.Item(l) Is LineObj Then              'If I find the delta marker line, record its X-offset to MoveXComplete
                MoveXComplete = zgControl.GraphPane.GraphObjList.Item(l).Location.X
                Exit For
            End If
        Next

        'Allow for more than two files to be moved
        If MoveFileNum = 0 Or MoveFileNum > frmOpenFiles.clstOpenFiles.CheckedItems.Count Then MoveFileNum = 1
        ' nudFileNum is 1-based and limited to the number of checked files.
        frmSelectMoveFile.nudFileNum.Value = MoveFileNum
        frmSelectMoveFile.nudFileNum.Maximum = frmOpenFiles.clstOpenFiles.CheckedItems.Count
        frmSelectMoveFile.ShowDialog()
        If frmSelectMoveFile.DialogResult = Windows.Forms.DialogResult.Cancel Then
            StartMove = False
            Exit Sub
        End If
        MoveFileNum = frmSelectMoveFile.nudFileNum.Value
        ' Moves add up: each completed move adds the marker travel in X axis units. Example:
        ' marker moved from 5 to 3.5 hours adds -1.5, which DisplayGraph applies as -5400 s.
        MoveXOffset(MoveFileNum - 1) = MoveXOffset(MoveFileNum - 1) + (MoveXComplete - MoveXStart)
        DisplayGraph()
        StartMove = False                                                            'Reset move flag
    End Sub

    Private Sub CancelMoveData()
        StartMove = False
    End Sub

    ''' <summary>
    ''' A comment is a text/arrow pair. The dashed marker sits at index 0, so the pairs occupy
    ''' (1,2), (3,4) and so on. Example: index 3 removes 3, then the partner that shifts down into
    ''' 3. Index 4 removes 4 first and then 3, so the lower index is still valid. Any failure,
    ''' including no object under the mouse, ends in the message below.
    ''' </summary>
    Private Sub DeleteComment()                                                     'Find and delete an annotated commment
        Try
            Dim pane As GraphPane = zgControl.GraphPane
            Dim ind As Integer = zgControl.MouseOverObject
            If ind / 2 = ind \ 2 Then
                pane.GraphObjList.RemoveAt(ind)                                                 ' Delete object at index
                pane.GraphObjList.RemoveAt(ind - 1)                                             ' Delete object at index          
            Else
                pane.GraphObjList.RemoveAt(ind)                                                 ' Delete object at index          
                pane.GraphObjList.RemoveAt(ind)                                                 ' Delete object at index          
            End If
            ' Set so the save prompts still appear after deletion brings the object count back
            ' down to 1.
            AnnCommentDeleted = True
            zgControl.Refresh()                                                             'refresh the graph
        Catch ex As Exception
            MsgBox("No comment found at this location to delete", MsgBoxStyle.Information, "Delete Comment")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the comment under the mouse, text or arrow, in frmComment; Save rewrites its lines and
    ''' the format in its Tag.
    ''' </summary>
    Private Sub EditComment()
        Dim pane As GraphPane = zgControl.GraphPane
        Dim ind As Integer = zgControl.MouseOverObject
        If TypeOf pane.GraphObjList(ind) Is ArrowObj Then ind -= 1
        Dim txt As TextObj = pane.GraphObjList(ind)
        Dim tag() As String = txt.Tag.Split(".")
        Dim curve As CurveItem = pane.CurveList(CInt(tag(0)))
        Dim iPt As Integer = DeltaToIndex(curve, Val(tag(2)))
        Dim cmt As String = CommentOf(txt)
        Dim fmt As UShort = Val(tag(1))
        If Not AskComment(curve, iPt, cmt, fmt) Then Exit Sub
        txt.Text = CommentText(curve, iPt, cmt, fmt)
        txt.Tag = tag(0) & "." & fmt & "." & tag(2)
        zgControl.Refresh()
    End Sub

    ''' <summary>
    ''' The first point of curve that lies delta seconds or more after the curve's first point.
    ''' </summary>
    Private Function DeltaToIndex(ByVal curve As CurveItem, ByVal delta As UInteger) As Integer
        For iPt As Integer = 0 To curve.NPts - 1
            If PointDelta(curve, iPt) >= delta Then Return iPt
        Next
        Return curve.NPts - 1
    End Function

    ''' <summary>
    ''' Writes one XML comment file per data file, named by replacing the last three characters:
    ''' "LOG.DT0" becomes "LOG.CT0". The old file is deleted first, so a file whose comments were
    ''' all deleted ends up with no comment file.
    ''' </summary>
    Private Sub SaveAnnotationComments()
        ReDim AnnComments(zgControl.GraphPane.GraphObjList.Count)        'Create an array with a deminsion based on the graph list object
        ReDim AnnCmts(dtFile.Count - 1, zgControl.GraphPane.GraphObjList.Count)

        Dim chkAnn As UShort = 0
        Dim gindex As UShort = 0                                                    'File index
        Dim txtIndex(dtFile.Count - 1) As UShort                                    'Index number by text list
        Dim XLoc As Double = 0.0
        Dim YLoc As Double = 0.0
        Dim h As UShort = 0
        For h = 0 To zgControl.GraphPane.GraphObjList.Count - 1                                         'Index through object list
            If TypeOf zgControl.GraphPane.GraphObjList.Item(h) Is TextObj Then                          'Add comments to annotation array list
                Dim txtObj As TextObj = zgControl.GraphPane.GraphObjList.Item(h)
                ' The Tag is split on "." into curve index, format code and delta, so none of
                ' these parts may contain a dot. Curve index \ 2 gives the file, and even/odd
                ' gives pressure (0) or temperature (1).
                Dim tpointindex() As String = txtObj.Tag.Split(".")
                gindex = Val(tpointindex(0)) \ 2
                If (Val(tpointindex(0)) \ 2) = (Val(tpointindex(0)) / 2) Then                           'Get series type; even or odd
                    AnnCmts(gindex, txtIndex(gindex)).series = 0
                Else
                    AnnCmts(gindex, txtIndex(gindex)).series = 1
                End If
                AnnCmts(gindex, txtIndex(gindex)).fmt = Val(tpointindex(1))                             'Get text format code and delta value
                AnnCmts(gindex, txtIndex(gindex)).delta = Val(tpointindex(2))
                Dim s() As String = txtObj.Text.Split(vbCrLf)
                ' Only format codes 1, 3, 5 and 7 keep comment text; s(0) is the text up to the
                ' first line break.
                If InStr("1357", AnnCmts(gindex, txtIndex(gindex)).fmt) Then
                    AnnCmts(gindex, txtIndex(gindex)).cmt = s(0)                                        'Get the comment text
                Else
                    AnnCmts(gindex, txtIndex(gindex)).cmt = ""
                End If
                ' Stores the centre of the text box as a fraction of the axis range from the last
                ' DisplayGraph, so the comment can be re-placed after a rescale. Example: Xmin 0,
                ' xdiff 10, centre 2.5 gives 0.25. Y uses the pressure or temperature range to
                ' match the series.
                XLoc = zgControl.GraphPane.GraphObjList.Item(h).Location.Rect.X             'Calculates the center of the comment based
                XLoc = XLoc + zgControl.GraphPane.GraphObjList.Item(h).Location.Rect.Width / 2  'on the textobj.location.rect
                XLoc = XLoc - Xmin
                AnnCmts(gindex, txtIndex(gindex)).LocX = XLoc / xdiff  'convert to percentage
                YLoc = zgControl.GraphPane.GraphObjList.Item(h).Location.Rect.Y
                YLoc = YLoc + zgControl.GraphPane.GraphObjList.Item(h).Location.Rect.Height / 2
                If AnnCmts(gindex, txtIndex(gindex)).series / 2 = Int(AnnCmts(gindex, txtIndex(gindex)).series / 2) Then
                    YLoc = YLoc - Ymin
                    AnnCmts(gindex, txtIndex(gindex)).LocY = YLoc / ydiff
                Else
                    YLoc = YLoc - Y2min
                    AnnCmts(gindex, txtIndex(gindex)).LocY = YLoc / y2diff
                End If
                txtIndex(gindex) += 1
                chkAnn = chkAnn + 1
            End If
        Next
        Dim x As UShort = 0
        For x = 0 To dtFile.Count - 1                                                   'Write out comments in XML format
            Dim tempfilename As String = Microsoft.VisualBasic.Left(dtFile(x), Microsoft.VisualBasic.Len(dtFile(x)) - 3)
            Dim ext As String = Microsoft.VisualBasic.Right(dtFile(x), 1)
            tempfilename = tempfilename & "CT" & ext
            If System.IO.File.Exists(tempfilename) Then
                System.IO.File.Delete(tempfilename)
            End If
            AnnCommentDeleted = False
            Dim xmlwrite As System.Xml.XmlTextWriter
            Dim w As UShort = 0                                                         'w = # of comments to write out
            If txtIndex(x) > 0 Then
                ' After counting, txtIndex holds the number of comments, so it is lowered to the
                ' last index. Example: 3 comments are written as 0 to 2.
                txtIndex(x) -= 1                                                        'decrease txtIndex by 1 to point to the last comment
                xmlwrite = New System.Xml.XmlTextWriter(tempfilename, Nothing)
                xmlwrite.WriteStartDocument()
                xmlwrite.Formatting = Xml.Formatting.Indented                           'write starting head portion of the XML file for annotated comments
                xmlwrite.WriteStartElement("Annotation")
                xmlwrite.WriteStartElement("Comments")
                For w = 0 To txtIndex(x)
                    xmlwrite.WriteStartElement("Comment")
                    xmlwrite.WriteElementString("series", AnnCmts(x, w).series.ToString)
                    xmlwrite.WriteElementString("delta", AnnCmts(x, w).delta.ToString)
                    xmlwrite.WriteElementString("x", AnnCmts(x, w).LocX.ToString)
                    xmlwrite.WriteElementString("y", AnnCmts(x, w).LocY.ToString)
                    xmlwrite.WriteElementString("cmt", AnnCmts(x, w).cmt)
                    xmlwrite.WriteElementString("fmt", AnnCmts(x, w).fmt)
                    xmlwrite.WriteEndElement()
                Next
                xmlwrite.WriteEndElement()
                xmlwrite.WriteEndElement()
                xmlwrite.WriteEndDocument()
                xmlwrite.Close()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Draws again the comments of each drawn file whose LoadCmtFile entry is True, from the comment
    ''' file that SaveAnnotationComments wrote: each arrow on its sample of the file's pressure or
    ''' temperature curve, each text where x and y put it in the current axis ranges.
    ''' </summary>
    Private Sub AnnotateExistingComments()
        For l As Integer = 0 To dtFile.Count - 1
            Dim ctName As String = Microsoft.VisualBasic.Left(dtFile(l), Len(dtFile(l)) - 3) & "CT" & Microsoft.VisualBasic.Right(dtFile(l), 1)
            If LoadCmtFile(frmOpenFiles.clstOpenFiles.CheckedIndices(l)) And System.IO.File.Exists(ctName) Then
                Dim doc As New XmlDocument
                doc.Load(ctName)
                For Each cmt As XmlNode In doc.SelectNodes("/Annotation/Comments/Comment")
                    Dim curve As CurveItem = myPane.CurveList(l * 2 + CInt(cmt("series").InnerText))
                    Dim y As Double = Ymin + CDbl(cmt("y").InnerText) * ydiff
                    If curve.IsY2Axis Then y = Y2min + CDbl(cmt("y").InnerText) * y2diff
                    AddComment(curve, DeltaToIndex(curve, Val(cmt("delta").InnerText)), cmt("cmt").InnerText, Val(cmt("fmt").InnerText), Xmin + CDbl(cmt("x").InnerText) * xdiff, y)
                Next
            End If
        Next
        zgControl.Refresh()
    End Sub

    Private Sub SaveChartAsXMLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveChartAsXMLToolStripMenuItem.Click
        SaveXMLDialog.Title = "Save Chart as XML File"
        Dim filename As String        'Create a variable to store the file name in
        If SaveXMLDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then            'Open up the Save File dialog, and if the user clicks OK....
            filename = SaveXMLDialog.FileName                  'Change the filename variable to the name in the Save Dialog
        Else
            Me.Enabled = True
            Exit Sub
        End If

        ' Any existing file is deleted before SaveMasterPane writes it; a nonzero return counts as
        ' success.
        If System.IO.File.Exists(filename) Then                                     'Check if filename already exists
            System.IO.File.Delete(filename)
        End If

        ' The form stays disabled while the file is written.
        Me.Enabled = False
        Dim rc As Integer = zgControl.SaveMasterPane(filename)                   ' Save the configuration to XML file
        If rc <> 0 Then
            MsgBox(filename & vbCrLf & "Saved", MsgBoxStyle.Information, "File Saved")
        Else
            MsgBox("Error Saving File:" & vbCrLf & filename & vbCrLf, MsgBoxStyle.Critical, "Error Saving File")
        End If

        Me.Enabled = True
    End Sub

    Private Sub OpenXMLChartToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenXMLChartToolStripMenuItem.Click
        OpenXMLDialog.Title = "Open XML File"
        Dim filename As String        'Create a variable to store the file name in
        If OpenXMLDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then            'Open up the Open File dialog, and if the user clicks OK....
            filename = OpenXMLDialog.FileName                  'Change the filename variable to the name in the Open Dialog
        Else
            Me.Enabled = True
            Exit Sub
        End If

        Me.Enabled = False
        Dim rc As Integer = zgControl.ReadMasterPane(filename) ' Read the master pane from XML file

        If rc <> 0 Then
            myPane = zgControl.GraphPane                                'Later redraws go to the pane that was read
            MsgBox(filename & vbCrLf & "Loaded", MsgBoxStyle.Information, "File Loaded")
        Else
            MsgBox("Error Loading File:" & vbCrLf & filename & vbCrLf, MsgBoxStyle.Critical, "Error Loading File")
        End If

        Me.Enabled = True
    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        zgControl.DoPrint()
    End Sub

    Private Sub PageSetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSetupToolStripMenuItem.Click
        zgControl.DoPageSetup()
    End Sub

    Private Sub ScaleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScaleToolStripMenuItem.Click
        ' Without a custom zoom, the scale dialog opens with all three axes on auto.
        If _isZooming = False Then                                      'Change auto checkbox if user did not zoom in
            My.Settings.myPressAuto = True
            My.Settings.myTempAuto = True
            My.Settings.myTimeAuto = True
        End If
        frmGraphScale.Changes = False
        frmGraphScale.ShowDialog()

        If frmGraphScale.DialogResult = Windows.Forms.DialogResult.Cancel Then      'Do not chage or update if form is canceled
            Exit Sub
        End If
        If frmGraphScale.Changes = False Then
            Exit Sub
        End If

        'Prompt to save comments
        If zgControl.GraphPane.GraphObjList.Count > 1 Or AnnCommentDeleted Then
            If MsgBox("Save changes to annotation comments before updating?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Save Changes") = MsgBoxResult.Yes Then
                SaveAnnotationComments()
            End If
        End If

        DisplayGraph()                                                          'Install displayed files and update graph



    End Sub

End Class
