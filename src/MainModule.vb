' Reads a binary recorder file of pressure and temperature samples, converts it to engineering
' units, and holds the results and the graph state in module-wide globals. GetDTInfo opens the
' file and runs the header readers in order; each reader seeks its own fixed offset through the
' shared BinaryReader and reports failure through the em string, and a failure stops the later
' steps. ReadDTFile calls GetCoefs first, which leaves the reader at the first data packet. It
' then sends each 10-byte packet through RawToFloat, CalcPoly, ConvertPressure and
' ConvertTemperature into DT0.Data. RawToFloat depends on StrainTool, SIUnits, PRType,
' SamplesPerSec and the coefficient globals, so GetSerialNum and GetCoefs must run before any
' conversion. DTToInd, DHrsToInd and DeltaToPoint binary-search DT0's graph arrays to map an axis
' value to a sample index.
Imports System.IO
Imports ZedGraph

Module MainModule
    Public PColor As New ArrayList
    Public TColor As New ArrayList
    Public LoadCmtFile As New ArrayList
    ''' <summary>
    ''' Seconds added to every time value that ReadDTFile stores in DT0.Data row 0.
    ''' </summary>
    Public DeltaOffset As UInteger
    Public StartTime As Date
    Public EndTime As Date
    Public dgChanged As Boolean = True    'for datagrid on frmObjectDefiner

    Public ArgArray() As String
    Public NumArgs As Short
    Public ErrMess As String
    Public CmdLine As String
    Public Const Imperial As Short = 0
    Public Const Metric As Short = 1
    Public Const Bar As Short = 2
    Public Const ImperialToMetric As Single = 6.894757 'psi to kPa (conversion factor)
    Public Const fAtmRedDeer As Single = 93.0        'curent atmosphere pressure in RedDeer,Alberta
    Public Const Gauge As Short = 0
    Public Const Absolute As Short = 1
    ''' <summary>
    ''' Selects the output units in RawToFloat, ConvertPressure and ConvertTemperature; compared
    ''' against the Imperial, Metric and Bar constants.
    ''' </summary>
    Public SIUnits As Short = Metric
    ''' <summary>
    ''' Compared against Gauge and Absolute; when Absolute, ConvertPressure adds My.Settings.myAtm
    ''' to each pressure.
    ''' </summary>
    Public PRType As Short = Gauge
    ''' <summary>
    ''' Entries come in gauge/absolute pairs in the order of the Imperial, Metric and Bar constant
    ''' values, and TempUnits follows the same six positions.
    ''' </summary>
    Public PressUnits() As String = New String() {"Psig", "Psia", "kPag", "kPaa", "Barg", "Bara"}
    Public TempUnits() As String = New String() {"F", "F", "C", "C", "C", "C"}
    Public SerialNum As String
    ''' <summary>
    ''' Set through GetSerialNum's ByRef argument. False switches RawToFloat to the branch that
    ''' divides raw values by 256 and uses the fixed cubic temperature formula.
    ''' </summary>
    Public StrainTool As Boolean = True
    Public ToolType As Byte
    Public bPumpTool As Boolean = False
    ''' <summary>
    ''' Used by RawToFloat for the time value and by DeltaHrsToHMS to choose whether seconds get two
    ''' decimals.
    ''' </summary>
    Public SamplesPerSec As UShort
    Public Company As String
    Public LocationName As String
    Public WellName As String
    ''' <summary>
    ''' Filled by GetCoefs from the file header; CalcPoly takes the square root of NumPressCoefs as
    ''' the side of its coefficient grid.
    ''' </summary>
    Public NumPressCoefs As Short
    Public NumTempCoefs As Short
    Public tco As Single       'temp offset compensation value
    Public pco As Single       'pressure offset compensation value
    ''' <summary>
    ''' ReDim in GetCoefs gives this array an upper bound equal to the count, so it holds one slot
    ''' more than the number of coefficients read.
    ''' </summary>
    Public PressCoefs() As Double
    Public TempCoefs() As Double
    Public MaxTemp As Single
    Public MinTemp As Single
    Public MaxPress As Single
    Public MinPress As Single
    Public TimeMin As Double
    Public TimeMax As Double
    Public PressMin As Double
    Public PressMax As Double
    Public TempMin As Double
    Public TempMax As Double
    Public MaxDeltaTime As Single
    Public MinDataTime As UInteger
    Public MaxDataTime As UInteger
    Public MaxDeltaRaw As UInteger
    Public DeltaFormat As String = "#0.0000"
    Public DecFormat As String = "#0.0000"
    ''' <summary>
    ''' The currently loaded file: GetDTInfo fills its header fields, ReadDTFile fills Data, and the
    ''' search functions read gDT, gDHrs and gData up to GraphSamples.
    ''' </summary>
    Public DT0 As DT0Info
    Structure DT0Info
        Public File As String
        Public NumSamples As UInteger
        Public GraphSamples As UInteger
        Public SerialNum As String
        Public BatteryOn As UInteger
        Public OnBottom As UInteger
        Public OffBottom As UInteger
        Public MaxDeltaRaw As UInteger  'maximum difference in whole seconds between first and last data point
        Public MaxDeltaTime As Double
        Public MaxTemp As Double
        Public MinTemp As Double
        Public MaxPress As Double
        Public MinPress As Double
        Public SampRate As UShort    'time interval between samples in whole seconds
        Public ToolType As Byte
        Public FirmVer As UShort
        Public SampPerSec As UShort  '1 or 4 or 8 or 16 samples per second
        Public PumpTool As Boolean
        ''' <summary>
        ''' Row 0 is time in seconds plus DeltaOffset, row 1 is converted pressure and row 2 is
        ''' converted temperature; the second index is the sample.
        ''' </summary>
        Public Data(,) As Double
        Public gData(,) As Double
        Public gDHrs() As Double    'delta hours values for X-axis of graph
        Public gDT() As Double       'datetime values for X-axis of graph
    End Structure
    ''' <summary>
    ''' Filled by CreateProgramTable, with one entry per run of equal time steps.
    ''' </summary>
    Public prgTab() As ProgramTable
    Structure ProgramTable   'defines how many samples were recorded with a given sample rate (SR), NS = number of samples, SAS = seconds delta value for that sample rate
        Public sr As UShort
        Public ns As UInteger
        Public sas As UInteger
    End Structure
    Public AnnComments() As annArray
    Public AnnCmts(,) As annArray
    Public AnnCommentDeleted As Boolean
    Structure annArray   'structure used to define annotation comment info from control file (varies from annComments in frmObjectDefiner.vb)
        Public series As UShort
        Public delta As UInteger
        Public LocX As Double
        Public LocY As Double
        Public cmt As String
        Public fmt As UShort
    End Structure

    'for form Graph.vb
    Public ZGmouseDown As Boolean
    Public _isPanning As Boolean
    Public _isZooming As Boolean
    Public _isEditing As Boolean
    Public _isSelecting As Boolean
    Public _isDragging As Boolean
    Public ObjectIndex As Integer
    Public CurveIndex As Integer
    Public NearestObj As GraphObj
    Public ObjIndex As Integer
    Public ObjType As String
    Public MouseXstart As Double
    Public MouseYstart As Double
    Public MouseY2start As Double
    Public ArrowHstart As Double
    Public ArrowWstart As Double
    Public ArrowTipX2 As Double
    Public ArrowTipY2 As Double
    Public sMouseOver As String
    Public StartMove As Boolean
    Public MoveXStart As Double
    Public MoveXComplete As Double
    Public MoveXOffset() As Double
    Public MoveFileNum As UShort
    ''' <summary>
    ''' The Serializable attribute lets the standard .NET serializers handle this structure's flags,
    ''' arrays and strings as one value.
    ''' </summary>
    Public CurveEditStat As New CurveEditStruc
    <Serializable()>
    Structure CurveEditStruc
        Public SelectedPane As Integer
        Public EditCurveNum As Integer
        Public CurveEdited() As Boolean
        Public Filename() As String
        Public SingleGraphTitle As String
        Public CurveType As String
        Public MarkerPoint As Integer
        Public MarkerIndex As Integer
        Public Switched As Boolean
        Public Switchable As Boolean
        Public markerOn As Boolean
        Public MoveData As Boolean
        Public MouseDown As Boolean
        Public PauseMoveData As Boolean
        Public brokenFile As Boolean
        Public InitialXmin As Double
        Public InitialXmax As Double
        Public InitialYmin As Double
        Public InitialYmax As Double
        Public InitialY2min As Double
        Public InitialY2max As Double
        Public PointPair0_Data(,) As Double
        Public PointPair1_Data(,) As Double
        Public PointPair2_Data(,) As Double
        Public PointPair3_Data(,) As Double
        Public PointPair4_Data(,) As Double
        Public MouseStartPnt As Double
        Public XdistanceMoved As Double
        Public GraphObjects(,) As String
    End Structure

    ''' <summary>
    ''' Splits the process command line on commas into ArgArray starting at index 1, leaving index 0
    ''' empty. Example: a,"b",c gives "a", "b" and "c" with NumArgs = 3. ArgArray is sized from
    ''' MaxArgs, so the caller must allow at least as many fields as the command line holds. Because
    ''' MaxArgs is ByRef, a default of 10 is written back to the caller.
    ''' </summary>
    Sub GetCommandLine(Optional ByRef MaxArgs As Integer = 0)
        If MaxArgs < 1 Then MaxArgs = 10
        ReDim ArgArray(MaxArgs)

        Dim chr As String = ""
        Dim n, NumLen As Short
        Dim x As Short = 0
        ' NumArgs starts at 1 because the text before the first comma is field 1.
        NumArgs = 1
        Dim ArgPart As Boolean = False

        CmdLine = Command()
        NumLen = Len(CmdLine)
        ' An empty command line reports zero arguments and leaves ArgArray with its blank slots.
        If NumLen = 0 Then
            NumArgs = 0
            Exit Sub
        End If
        For x = 1 To NumLen
            chr = Mid(CmdLine, x, 1)
            If chr = "," Then
                NumArgs = NumArgs + 1
            Else
                ' Characters are appended one at a time, so spaces around commas stay part of the
                ' field.
                ArgArray(NumArgs) = ArgArray(NumArgs) & chr
            End If
        Next

        ' Trims the array so its upper bound equals the number of fields found.
        ReDim Preserve ArgArray(NumArgs)

        Dim TempStr As String = ""

        For x = 1 To NumArgs
            TempStr = ArgArray(x)
            If TempStr <> "" Then
                ' Removes every double quote in the field, not just the ones at its ends.
                ArgArray(x) = TempStr.Replace("""", "")
            End If
        Next

    End Sub
    ''' <summary>
    ''' Replaces rows 1 and 2 in place with the change from the previous sample and leaves row 0
    ''' untouched. It walks from the end toward the start so each subtraction still sees the
    ''' original earlier value. Example: pressures 100, 103, 101 become 0, 3, -2. The ns argument
    ''' must be at least 1.
    ''' </summary>
    Sub CalcDeltaDiff(ByRef DArray(,) As Double, ByVal ns As UInteger, ByVal bo As UInteger)
        Dim bdt As Date = DateTimeStampToString(bo)
        Dim x As Integer = 0
        Dim TempX As Double = 0.0
        Dim TempY As Double = 0.0
        For x = ns - 1 To 1 Step -1
            TempX = DArray(1, x) - DArray(1, x - 1)
            TempY = DArray(2, x) - DArray(2, x - 1)
            DArray(1, x) = TempX
            DArray(2, x) = TempY
        Next
        ' The first sample has no predecessor, so its differences are set to zero.
        DArray(1, 0) = 0.0
        DArray(2, 0) = 0.0
    End Sub
    ''' <summary>
    ''' Scans gData for the pressure and temperature ranges over GraphSamples points, seeded from
    ''' point 0, so it needs at least one graph point.
    ''' </summary>
    Sub GetDT0MinMaxFromArray()
        DT0.MinPress = DT0.gData(1, 0)
        DT0.MaxPress = DT0.gData(1, 0)
        DT0.MinTemp = DT0.gData(2, 0)
        DT0.MaxTemp = DT0.gData(2, 0)
        For x As Long = 1 To DT0.GraphSamples - 1
            If DT0.gData(1, x) < DT0.MinPress Then DT0.MinPress = DT0.gData(1, x)
            If DT0.gData(1, x) > DT0.MaxPress Then DT0.MaxPress = DT0.gData(1, x)
            If DT0.gData(2, x) < DT0.MinTemp Then DT0.MinTemp = DT0.gData(2, x)
            If DT0.gData(2, x) > DT0.MaxTemp Then DT0.MaxTemp = DT0.gData(2, x)
        Next
    End Sub
    Sub CalcDT0Diff()
    End Sub
    ''' <summary>
    ''' Resets a DT0Info before loading. The min fields start very high and the max fields very low,
    ''' so the first real sample replaces both.
    ''' </summary>
    Sub SetDT0Defaults(ByRef DT As DT0Info)
        DT.SerialNum = ""
        DT.NumSamples = 0
        DT.SampRate = 0
        DT.ToolType = 0
        DT.SampPerSec = 1
        DT.FirmVer = 0
        DT.PumpTool = False
        DT.BatteryOn = 0
        DT.OnBottom = 0
        DT.OffBottom = 0
        DT.MinPress = 1000000
        DT.MaxPress = -100000
        DT.MinTemp = 100000
        DT.MaxTemp = -100000
        DT.MaxDeltaTime = -1
        DT.MaxDeltaRaw = 0
        ' Allocates a 4 x 2 array as a placeholder; ReadDTFile replaces it with one sized to the
        ' sample count.
        DT.Data = New Double(3, 1) {}
    End Sub
    ''' <summary>
    ''' Fills DT's header summary from the file named in DT.File. Each step after the serial number
    ''' runs only while em is still empty, so em names the first failure and the later fields keep
    ''' their reset values. Opening the file is outside any Try, so a missing or locked file raises
    ''' to the caller.
    ''' </summary>
    Sub GetDTInfo(ByRef DT As DT0Info, ByRef em As String)
        DT.SerialNum = ""
        DT.MaxDeltaRaw = 0
        DT.MaxDeltaTime = 0
        DT.NumSamples = 0
        DT.SampRate = 0
        DT.ToolType = 0
        DT.BatteryOn = 0
        DT.OnBottom = 0
        DT.OffBottom = 0
        em = ""
        'get serial number, toolType and sampPerSec value
        Dim fs As New FileStream(DT.File, FileMode.Open, FileAccess.Read)
        Dim br As New System.IO.BinaryReader(fs)
        ' This also sets the module-wide StrainTool flag through the ByRef argument.
        DT.SerialNum = GetSerialNum(br, StrainTool, em)
        'get maxDelta, NumSamples, SampRate, On/Off Bottom, and Battery On Time
        If em = "" Then
            DT.MaxDeltaRaw = GetMaxDelta(fs, br, em)
            ' Converts the raw maximum delta into hours, e.g. 9000 gives 2.5.
            DT.MaxDeltaTime = DT.MaxDeltaRaw / 3600
        End If
        If em = "" Then DT.NumSamples = GetNumSamples(fs, br, em)
        If em = "" Then DT.SampRate = GetSampleRate(br, em)
        ' GetToolType reports into the module's ErrMess, so a failure here does not stop the
        ' GetOnOffBottom step.
        If em = "" Then DT.ToolType = GetToolType(br, DT.SampPerSec, DT.PumpTool, ErrMess)
        ' MaxDeltaRaw is passed so the on/off bottom times can be clamped to the recorded span.
        If em = "" Then GetOnOffBottom(br, DT.BatteryOn, DT.OnBottom, DT.OffBottom, DT.MaxDeltaRaw, em)
        fs.Close()
        br.Close()
    End Sub
    ''' <summary>
    ''' Reads a zero-terminated text of up to 40 bytes (&amp;H28) from offset &amp;H22. Any read
    ''' error returns an empty string with em set.
    ''' </summary>
    Function GetCompany(ByRef br As BinaryReader, ByRef em As String) As String
        Dim byt As Byte
        Dim Comp As String = ""
        em = ""
        byt = 1
        Try
            br.BaseStream.Position = &H22
            For x As UShort = 1 To &H28
                byt = br.ReadByte()
                If byt = 0 Then
                    Exit For
                End If
                Comp = Comp & Chr(byt)
            Next
        Catch ex As Exception
            Comp = ""
            em = "Error getting company"
        End Try
        Return Comp
    End Function
    ''' <summary>
    ''' Reads a zero-terminated text of up to 30 bytes (&amp;H1E) from offset &amp;H4A.
    ''' </summary>
    Function GetLocation(ByRef br As BinaryReader, ByRef em As String) As String
        Dim byt As Byte
        Dim Loc As String = ""
        em = ""
        byt = 1
        Dim x As UShort = 0
        Try
            br.BaseStream.Position = &H4A
            For x = 1 To &H1E
                byt = br.ReadByte()
                If byt = 0 Then
                    Exit For
                End If
                Loc = Loc & Chr(byt)
            Next
        Catch ex As Exception
            Loc = ""
            em = "Error getting location"
        End Try
        Return Loc
    End Function

    ''' <summary>
    ''' Reads a zero-terminated text of up to 30 bytes (&amp;H1E) from offset &amp;H4A and builds
    ''' the string the same way as GetLocation.
    ''' </summary>
    Function GetWellName(ByRef br As BinaryReader, ByRef em As String) As String
        Dim byt As Byte
        Dim wn As String = ""
        em = ""
        byt = 1
        Dim x As UShort = 0
        Try
            br.BaseStream.Position = &H4A
            For x = 1 To &H1E
                byt = br.ReadByte()
                If byt = 0 Then
                    Exit For
                End If
                wn = wn & Chr(byt)
            Next
        Catch ex As Exception
            wn = ""
            em = "Error getting well name"
        End Try
        Return wn
    End Function
    ''' <summary>
    ''' Builds a dotted string from the three bytes at &amp;H1F, written as unpadded decimals after
    ''' a "20" prefix. If any of the three bytes is zero, the result is "0.0.0".
    ''' </summary>
    Function GetCombinedDate(ByRef br As BinaryReader, ByRef em As String) As String
        Dim byt() As Byte
        Dim dt As String = ""
        em = ""
        Try
            br.BaseStream.Position = &H1F
            byt = br.ReadBytes(3)
            If byt(0) <> 0 And byt(1) <> 0 And byt(2) <> 0 Then
                dt = "20" & byt(0) & "." & byt(1) & "." & byt(2)
            Else
                dt = "0.0.0"
            End If
        Catch ex As Exception
            dt = "0.0.0"
            em = "Error getting combined date"
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Reads the fixed 9-byte field at offset 0. Zero bytes are skipped rather than ending the
    ''' text. A leading "P" marks a non-strain tool, and any other text, or empty text, leaves
    ''' Strain True.
    ''' </summary>
    Function GetSerialNum(ByRef br As BinaryReader, ByRef Strain As Boolean, ByRef em As String) As String
        Dim byt As Byte = 0
        Dim sn As String = ""
        Strain = True
        em = ""
        Try
            br.BaseStream.Position = 0
            For x As UShort = 1 To 9    'bytes 0 to 8
                byt = br.ReadByte()
                If byt <> 0 Then
                    sn = sn & Chr(byt)
                End If
            Next
            If sn <> "" Then
                If Left(sn, 1) = "P" Then Strain = False
            End If
        Catch ex As Exception
            sn = ""
            em = "Error getting serial number"
        End Try
        Return sn
    End Function
    ''' <summary>
    ''' Reads the tool-type byte at offset 9, then the firmware bytes, to derive samples per second
    ''' and the pump flag. Type 13 gives 16 samples per second. Firmware high byte 70 with type 4
    ''' gives 8 and skips the pump check. A firmware high byte of 80 marks a pump tool. Any error
    ''' resets all three outputs to 1 sample per second, type 0 and no pump.
    ''' </summary>
    Function GetToolType(ByRef br As BinaryReader, ByRef SPSec As UShort, ByRef PTool As Boolean, ByRef em As String) As Byte
        Dim TType As Byte = 0
        Dim FirmVerLL As Byte = 0
        Dim FirmVerHH As Byte = 0
        SPSec = 1
        PTool = False
        FirmVerLL = 0
        FirmVerHH = 0
        em = ""
        Try
            br.BaseStream.Position = &H9
            TType = br.ReadByte()
            GetFirmVer(br, FirmVerLL, FirmVerHH, em)
            If em <> "" Then
                TType = 0
                SPSec = 1
                PTool = False
                Exit Try
            Else
                SPSec = 1
                PTool = False
                If TType = 13 Then SPSec = 16
                If FirmVerHH = 70 And TType = 4 Then         'MXT
                    SPSec = 8
                    Exit Try
                End If
                If FirmVerHH = 80 Then PTool = True
            End If
        Catch ex As Exception
            TType = 0
            SPSec = 1
            PTool = False
            em = "Error getting ToolType, SamplesPerSec, and PumpTool version"
        End Try

        Return TType
    End Function
    ''' <summary>
    ''' Reads the two little-endian bytes at &amp;HA. Example: low byte 2 and high byte 80 give 80 *
    ''' 256 + 2 = 20482. Both bytes are also returned through the ByRef arguments for GetToolType.
    ''' </summary>
    Function GetFirmVer(ByRef br As BinaryReader, ByRef FVLL As Byte, ByRef FVHH As Byte, ByRef em As String) As UShort
        Dim FVer As UShort = 0
        FVLL = 0
        FVHH = 0
        em = ""
        Try
            br.BaseStream.Position = &HA
            FVLL = br.ReadByte
            FVHH = br.ReadByte
            FVer = (FVHH * 256) + FVLL
        Catch ex As Exception
            FVer = 0
            FVLL = 0
            FVHH = 0
            em = "Error getting firmware version"
        End Try


        Return FVer
    End Function
    ''' <summary>
    ''' Reads the unsigned 16-bit value at &amp;HC and returns 0 with em set on error.
    ''' </summary>
    Function GetToolRange(ByRef br As BinaryReader, ByRef em As String) As UShort
        Dim ToolRange As UShort = 0
        em = ""
        Try
            br.BaseStream.Position = &HC
            ToolRange = br.ReadUInt16()
        Catch ex As Exception
            ToolRange = 0
            em = "Error getting tool range"
        End Try
        Return ToolRange
    End Function
    ''' <summary>
    ''' Reads a 17-byte (&amp;H11) text at &amp;HE, skipping zero bytes, and returns it as found. It
    ''' also prefixes "20" and parses it through DateStringToLong into CalDateValue. A parse failure
    ''' lands in the Catch, which clears both outputs.
    ''' </summary>
    Function GetCalDate(ByRef br As BinaryReader, ByRef CalDateValue As UInteger, ByRef em As String) As String
        Dim byt As Byte = 0
        Dim cd As String = ""
        Dim TempDate As String
        CalDateValue = 0
        em = ""
        Try
            br.BaseStream.Position = &HE
            For x As UShort = 1 To &H11
                byt = br.ReadByte()
                If byt <> 0 Then
                    cd = cd & Chr(byt)
                End If
            Next
            If cd <> "" Then
                TempDate = "20" & cd
                CalDateValue = DateStringToLong(TempDate)
            End If
        Catch ex As Exception
            cd = ""
            CalDateValue = 0
            em = "Error getting calibration date/time"
        End Try
        Return cd
    End Function
    ''' <summary>
    ''' Reads four singles (max temp, min temp, max pressure, min pressure) and a UInt32 delta laid
    ''' out in sequence from &amp;H6C. The seek sits before the Try, so a failure there raises to
    ''' the caller instead of setting em.
    ''' </summary>
    Sub GetMaxMinValues(ByRef br As BinaryReader, ByRef MaxT As Single, ByRef MinT As Single, ByRef MaxP As Single, ByRef MinP As Single, ByRef MaxD As UInteger, ByRef em As String)
        MaxT = 0.0
        MinT = 0.0
        MaxP = 0.0
        MinP = 0.0
        MaxD = 0.0
        em = ""
        br.BaseStream.Position = &H6C
        Try
            MaxT = br.ReadSingle()               'max temp
            MinT = br.ReadSingle()               'min temp
            MaxP = br.ReadSingle()               'max pressure
            MinP = br.ReadSingle()               'min pressure
            MaxD = br.ReadUInt32()              'delta 
        Catch ex As Exception
            MaxT = 0.0
            MinT = 0.0
            MaxP = 0.0
            MinP = 0.0
            MaxD = 0.0
            em = "Error getting max/min values"
        End Try
    End Sub
    ''' <summary>
    ''' Reads three UInt32 values from &amp;H80: battery-on time, then the absolute on-bottom and
    ''' off-bottom times. The last two are returned as offsets from battery-on. Example: BatOn 1000,
    ''' MaxD 5000, raw on 1600 and raw off 4000 give OnBot 600 and OffBot 3000. A raw off value of
    ''' 7000 is clamped to OffBot 5000.
    ''' </summary>
    Sub GetOnOffBottom(ByRef br As BinaryReader, ByRef BatOn As UInteger, ByRef OnBot As UInteger, ByRef OffBot As UInteger, ByRef MaxD As UInteger, ByRef em As String)
        BatOn = 0
        OnBot = 0
        OffBot = 0
        em = ""
        Dim TempOnBot As UInteger = 0
        br.BaseStream.Position = &H80
        Try
            BatOn = br.ReadUInt32 'battery on time
            TempOnBot = br.ReadUInt32
            ' An on-bottom time not after battery-on, or past the recorded span, counts as absent.
            ' If BatOn + MaxD exceeds the UInteger range, the overflow lands in the Catch.
            If TempOnBot <= BatOn Or TempOnBot > BatOn + MaxD Then
                OnBot = 0            'NO on Bottom time found
            Else
                OnBot = TempOnBot - BatOn
            End If
            TempOnBot = br.ReadUInt32
            ' An off-bottom time not after the on-bottom moment falls back to the full span.
            If TempOnBot <= BatOn + OnBot Then
                OffBot = MaxD       'No off bottom time defined. Use max delta
            Else
                If TempOnBot >= BatOn + MaxD Then
                    OffBot = MaxD
                Else
                    OffBot = TempOnBot - BatOn
                End If
            End If
        Catch ex As Exception
            BatOn = 0
            OnBot = 0
            OffBot = 0
            em = "Error getting on/off bottom times"
        End Try
    End Sub
    ''' <summary>
    ''' Computes where the first data packet starts. That is &amp;H98 plus the size of the
    ''' coefficient block that GetCoefs reads from &amp;H8C: 4 bytes per entry below 26 pressure
    ''' coefficients, else 8 bytes per pressure coefficient plus 4 per temperature coefficient.
    ''' Example: 16 and 4 give &amp;H98 + 80 = 232, and 36 and 4 give 152 + 288 + 16 = 456.
    ''' </summary>
    Function GetDataOffset(ByRef br As BinaryReader, ByRef em As String) As UShort
        Dim DOff As UShort = &H98
        Dim ToolRef As UShort
        Dim RefLen As UShort
        em = ""
        Try
            br.BaseStream.Position = &H8C
            ToolRef = br.ReadUInt16
            br.BaseStream.Position = &H8E
            RefLen = br.ReadUInt16   'get references length of pt1 and pt2 chart refs
            If ToolRef < 26 Then
                DOff = DOff + (ToolRef + RefLen) * 4
            Else
                DOff = DOff + ((ToolRef * 8) + (RefLen * 4))
            End If
        Catch ex As Exception
            DOff = 0
            em = "Error getting data offset"
        End Try
        '  NOTE: 25 = maximum PT1 anaChartRefs for ToolRef of 26 (Cougar and up tools)
        Return DOff
    End Function
    ''' <summary>
    ''' Returns the recorded span in raw delta units. It first tries the header single at &amp;H7C,
    ''' read as hours; e.g. 2.5 gives 9000. It accepts that value only if it lies strictly between 0
    ''' and 100000. Otherwise it subtracts the first packet's delta field from the last packet's
    ''' delta field.
    ''' </summary>
    Function GetMaxDelta(ByRef fs As FileStream, ByRef br As BinaryReader, ByRef em As String) As UInteger
        Dim MaxD As UInteger = 0
        Dim bData() As Byte
        Dim EndTime, BegTime, NewToolEnd As UInteger
        Dim EndCalDel As UShort
        Dim bOff As UShort
        em = ""
        Try
            br.BaseStream.Position = &H7C
            Dim tempD As Single = br.ReadSingle()
            If tempD * 3600 > 0 And tempD * 3600 < 100000 Then MaxD = tempD * 3600
            If MaxD > 0 And MaxD < 100000 Then Exit Try
            bData = New Byte(10) {}
            ' Seeking to the end makes the shared stream's position equal the file length, which
            ' is kept in EndTime.
            fs.Seek(0, SeekOrigin.End)
            EndTime = br.BaseStream.Position()
            EndCalDel = 0
            bOff = GetDataOffset(br, em)
            br.BaseStream.Position = EndTime - 4
            bData = br.ReadBytes(4)
            ' A fixed four-byte marker at the end means a trailing block follows the packets. The
            ' 16-bit value 8 bytes from the end is its length, which is excluded when finding the
            ' last packet.
            If bData(0) = &H3C And bData(1) = &H55 And bData(2) = &H45 And bData(3) = &H3E Then
                br.BaseStream.Position = EndTime - (2 + 2 + 4)
                EndCalDel = br.ReadUInt16
            End If
            ' Each packet is temperature (3 bytes), pressure (3) and delta (4), so offset + 6
            ' lands on the first packet's delta field.
            br.BaseStream.Position = bOff + 4 + 2
            BegTime = br.ReadUInt32
            br.BaseStream.Position = EndTime - (4 + EndCalDel)
            NewToolEnd = br.ReadUInt32
            ' A last delta earlier than the first is reported as a zero span, without setting em.
            If BegTime > NewToolEnd Then
                MaxD = 0
                Exit Try
            End If
            MaxD = NewToolEnd - BegTime
        Catch ex As Exception
            MaxD = 0
            em = "Error getting max delta time"
        End Try
        Return MaxD
    End Function
    ''' <summary>
    ''' Uses the UInt32 count at &amp;H68 when it is nonzero. Otherwise it divides the bytes between
    ''' the data offset and the optional trailing block by the 10-byte packet size. Example: a
    ''' length of 10152 with offset 152 and no trailer gives 1000.
    ''' </summary>
    Function GetNumSamples(ByRef fs As FileStream, ByRef br As BinaryReader, ByRef em As String) As UInteger
        Dim NPnts As UInteger = 0
        Dim bData() As Byte
        Dim EndTime, BegTime As UInteger
        Dim EndCalDel, NewToolEnd As UShort
        Dim bOff As UShort
        em = ""
        Try
            br.BaseStream.Position = &H68
            NPnts = br.ReadUInt32
            If NPnts > 0 Then Exit Try
            bData = New Byte(10) {}
            fs.Seek(0, SeekOrigin.End)
            EndTime = br.BaseStream.Position
            bOff = GetDataOffset(br, em)
            EndCalDel = 0
            br.BaseStream.Position = EndTime - 4
            bData = br.ReadBytes(4)
            If bData(0) = &H3C And bData(1) = &H55 And bData(2) = &H45 And bData(3) = &H3E Then
                br.BaseStream.Position = EndTime - (2 + 2 + 4)
                EndCalDel = br.ReadUInt16
            End If
            ' The division is floating point, so a partial trailing packet is rounded to the
            ' nearest count on assignment rather than dropped.
            NPnts = (EndTime - EndCalDel - bOff) / 10
        Catch ex As Exception
            NPnts = 0
            em = "Error getting number of samples"
        End Try
        Return NPnts
    End Function
    ''' <summary>
    ''' Takes the difference between the delta fields of the first two packets, which are 10 bytes
    ''' apart. Example: 1000 and 1060 give 60. A decreasing pair gives 0. A gap above the UShort
    ''' range overflows into the Catch, which returns 0 with em set.
    ''' </summary>
    Function GetSampleRate(ByRef br As BinaryReader, ByRef em As String) As UShort
        Dim SR As UShort = 0
        Dim bData() As Byte
        Dim BegTime, EndTime As UInteger
        Dim ndx As UShort
        Dim OffSet As UShort
        em = ""
        Try
            bData = New Byte(10) {}
            OffSet = GetDataOffset(br, em)
            ndx = OffSet + (1 + 1 + 2 + 2)
            br.BaseStream.Position = ndx
            BegTime = br.ReadUInt32
            ndx = ndx + 10
            br.BaseStream.Position = ndx
            EndTime = br.ReadUInt32
            If BegTime > EndTime Then
                SR = 0
                Exit Try
            End If
            SR = EndTime - BegTime
        Catch ex As Exception
            SR = 0
            em = "Error getting sample rate"
        End Try
        Return SR
    End Function
    ''' <summary>
    ''' Loads the coefficient counts, the temperature and pressure offsets, and the coefficient
    ''' values into the module globals. This is the same block GetDataOffset measures, so the reader
    ''' ends exactly at the first data packet, where ReadDTFile starts reading. On error, em is set
    ''' but the globals keep whatever was read so far.
    ''' </summary>
    Sub GetCoefs(ByRef br As BinaryReader, ByRef em As String)
        Dim coefs As UShort = 0
        em = ""
        br.BaseStream.Position = &H8C  'start of data offset
        Try
            NumPressCoefs = br.ReadInt16()     'get the number of press coefs
            NumTempCoefs = br.ReadInt16()      'get the number of temp coefs
            ReDim PressCoefs(NumPressCoefs)
            ReDim TempCoefs(NumTempCoefs)
            tco = br.ReadSingle()              'get the temp offset change value
            pco = br.ReadSingle()              'get the pressure offset change value
            For coefs = 0 To NumPressCoefs - 1
                ' At 26 or more pressure coefficients they are stored as doubles; this matches the
                ' 8-byte size GetDataOffset uses for that case.
                If NumPressCoefs < 26 Then
                    PressCoefs(coefs) = br.ReadSingle()
                Else 'coefs ge 26
                    PressCoefs(coefs) = br.ReadDouble()
                End If
            Next coefs
            For coefs = 0 To NumTempCoefs - 1
                TempCoefs(coefs) = br.ReadSingle()
            Next coefs
        Catch ex As Exception
            em = "Error getting coefs"
        End Try

    End Sub

    Function SaveTimeToDT0(ByVal fn As String, ByVal BatOn As UInteger, ByVal OnBot As UInteger, ByVal OffBot As UInteger) As Boolean
        Dim result As Boolean = True
        Dim msg As String = ""
        Try
            Dim fs As New System.IO.FileStream(fn, System.IO.FileMode.Open, IO.FileAccess.Write)
            Dim bw As New System.IO.BinaryWriter(fs)
            bw.Seek(&H80, IO.SeekOrigin.Begin)
            bw.Write(BatOn)
            bw.Write(OnBot)
            bw.Write(OffBot)
            bw.Close()
            fs.Close()
            msg = "Battery On and On/Off Bottom Times saved to file:" & vbCrLf & fn
            MsgBox(msg, MsgBoxStyle.Information, "Data Saved")
        Catch ex As Exception
            result = False
            msg = "Error writing to file:" & vbCrLf & fn
            MsgBox(msg, MsgBoxStyle.Critical, "File Write Error")
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Splits row 0's time column into runs of equal step size. Each entry records the step, the
    ''' number of steps in the run and their total span. Example: times 0, 10, 20, 30, 90, 150 give
    ''' (10, 3, 30) and (60, 2, 120). The table starts with room for 11 runs and is trimmed to the
    ''' count found.
    ''' </summary>
    Sub CreateProgramTable(ByVal dArray(,) As Double, ByVal NSamp As UInteger)
        ReDim prgTab(10)
        Dim x As UInteger = 0
        Dim TheSR As UInteger
        Dim ProgCnt As UInteger
        Dim SampCnt As UInteger
        TheSR = Math.Abs(dArray(0, 1) - dArray(0, 0))
        ProgCnt = 0
        SampCnt = 0
        For x = 1 To NSamp - 2
            ' A changed step closes the current run. The +1 counts the step that ended the run,
            ' because the first step of each run is not counted when it is opened.
            If Math.Abs(dArray(0, x + 1) - dArray(0, x)) <> TheSR Then
                SampCnt = SampCnt + 1
                prgTab(ProgCnt).sr = TheSR
                prgTab(ProgCnt).ns = SampCnt
                prgTab(ProgCnt).sas = TheSR * SampCnt
                SampCnt = 0
                ProgCnt = ProgCnt + 1
                TheSR = Math.Abs(dArray(0, x + 1) - dArray(0, x))
            Else
                SampCnt = SampCnt + 1
            End If
        Next
        ' Closes the final run, which the loop never reaches because it stops one step short.
        If NSamp > 1 Then
            SampCnt = SampCnt + 1
            prgTab(ProgCnt).sr = TheSR
            prgTab(ProgCnt).ns = SampCnt
            prgTab(ProgCnt).sas = TheSR * SampCnt
        End If
        ReDim Preserve prgTab(ProgCnt)
    End Sub
    ''' <summary>
    ''' Returns the index i with gDT(i) &lt;= dt &lt; gDT(i+1) over an ascending gDT. It returns -1
    ''' below the first point and GraphSamples outside above the last point. The search starts at
    ''' the middle and halves its step, with a floor of 1. Example: gDT 0, 10, 20, 30, 40 with dt 35
    ''' starts at 2, steps to 3 and returns 3.
    ''' </summary>
    Function DTToInd(ByVal dt As Double) As Integer
        Dim MaxP As UInteger = DT0.GraphSamples - 1
        Dim point As UInteger = (MaxP / 2)
        Dim jump As Single = point
        If dt < DT0.gDT(0) Then Return -1         'dt is less than dt at first point
        If dt = DT0.gDT(0) Then Return 0          'dt equals dt at first point
        If dt = DT0.gDT(MaxP) Then Return MaxP    'dt equals dt at last point
        If dt > DT0.gDT(MaxP) Then Return MaxP + 1  'dt is greater than dt at last point 
        Do Until (dt >= DT0.gDT(point)) And (dt < DT0.gDT((point + 1)))
            If jump <= 2 Then                   'begin binary search algorithm
                jump = 1.0
            Else
                jump = jump / 2
            End If
            If DT0.gDT(point) < dt Then
                point = point + Int(jump)
                If point >= MaxP Then
                    point = MaxP
                    Exit Do
                End If
            Else
                ' A downward step that would go past index 0 clamps to 0, since point is unsigned.
                If jump >= point Then
                    point = 0
                    Exit Do
                End If
                point = point - Int(jump)
            End If
        Loop
        Return point
    End Function
    ''' <summary>
    ''' Same search as DTToInd over the delta-hours axis gDHrs, with the same -1 and MaxP + 1
    ''' results for out-of-range values.
    ''' </summary>
    Function DHrsToInd(ByVal dt As Double) As Integer
        Dim MaxP As UInteger = DT0.GraphSamples - 1
        Dim point As UInteger = (MaxP / 2)
        Dim jump As Single = point
        If dt < DT0.gDHrs(0) Then Return -1           'date time is less than date time at first point
        If dt = DT0.gDHrs(0) Then Return 0            'date time equals date time at first point
        If dt = DT0.gDHrs(MaxP) Then Return MaxP      'dt equals dt at last point
        If dt > DT0.gDHrs(MaxP) Then Return MaxP + 1  'dt is greater than dt at last point
        Do Until (dt >= DT0.gDHrs(point)) And (dt < DT0.gDHrs((point + 1)))
            If jump <= 2 Then                         'begin binary search algorithm
                jump = 1.0
            Else
                jump = jump / 2
            End If
            If DT0.gDHrs(point) < dt Then
                point = point + Int(jump)
                If point >= MaxP Then
                    point = MaxP
                    Exit Do
                End If
            Else
                If jump >= point Then
                    point = 0
                    Exit Do
                End If
                point = point - Int(jump)
            End If
        Loop
        Return point
    End Function
    ''' <summary>
    ''' Same search over gData row 0, but without range checks: a value below the first point ends
    ''' at 0 and one above the last point ends at MaxP.
    ''' </summary>
    Function DeltaToPoint(ByVal dt As UInteger) As UInteger
        Dim MaxP As UInteger = DT0.GraphSamples - 1
        Dim point As UInteger = (MaxP / 2)
        Dim jump As Single = point
        If DT0.gData(0, 0) = dt Then Return 0         'value equals value at first point
        If DT0.gData(0, MaxP) = dt Then Return MaxP   'value equals value at last point
        Do Until (dt >= DT0.gData(0, point)) And (dt < DT0.gData(0, (point + 1)))
            If jump <= 2 Then                         'begin binary search algorithm
                jump = 1.0
            Else
                jump = jump / 2
            End If
            If DT0.gData(0, point) < dt Then
                point = point + Int(jump)
                If point >= MaxP Then
                    point = MaxP
                    Exit Do
                End If
            Else
                If jump >= point Then
                    point = 0
                    Exit Do
                End If
                point = point - Int(jump)
            End If
        Loop
        Return point
    End Function
    ''' <summary>
    ''' Decodes every data packet of DT0's file into DT0.Data, using DT0.NumSamples as the starting
    ''' capacity and growing by 100 columns as needed. It stops at end of file, at a short read, or
    ''' at the four-byte marker that begins a trailing block. Afterwards NumSamples is the number of
    ''' packets actually decoded. Any exception shows a message box and returns False.
    ''' </summary>
    Function ReadDTFile(ByRef br As BinaryReader) As Boolean
        Dim result As Boolean = True
        Dim bData(10) As Byte
        Try
            ' This must run first: it fills the coefficients that RawToFloat uses and positions
            ' the reader at the first packet.
            GetCoefs(br, ErrMess)
            Dim dVal, Press, Temp As UInteger
            Dim pl, tl As Single
            Dim pd, td As Single
            Dim Oldt, DataPos, LastT As UInteger
            Dim tm, pm As Single
            Oldt = 0
            DataPos = 0
            tm = 0
            pm = 0
            LastT = 0
            pl = 0
            tl = 0
            Dim FirstLoop As Boolean = True
            ReDim DT0.Data(3, DT0.NumSamples)
            Dim dto As UInteger = DT0.NumSamples
            DT0.NumSamples = 0
            DataPos = 0
            Do
                bData = br.ReadBytes(10)    'expects a 10 byte packet size
                If bData.Length() < 10 Then
                    Exit Do
                End If
                If bData(0) = &H3C And bData(1) = &H55 And bData(2) = &H53 And bData(3) = &H3E Then
                    Exit Do
                End If
                ' The three fields are little-endian: 24-bit temperature, 24-bit pressure and
                ' 32-bit delta.
                Temp = bData(0) + (bData(1) * 256) + (bData(2) * 65536)
                Press = bData(3) + (bData(4) * 256) + (bData(5) * 65536)
                dVal = bData(6) + (bData(7) * 256) + (bData(8) * 65536) + (bData(9) * 16777216)
                ' The first packet's delta becomes the zero point, so stored times start at 0 plus
                ' DeltaOffset.
                If FirstLoop = True Then
                    Oldt = dVal
                    FirstLoop = False
                End If
                ' Once reset to 0, Oldt stays 0 for the rest of the file, so later deltas are kept
                ' as raw values.
                If dVal < Oldt Then Oldt = 0   'just in case data STARTS with a negative value
                dVal = dVal - Oldt             'Delta minus offset
                RawToFloat(Press, Temp, dVal, pm, tm, tl)
                pl = ConvertPressure(pm)
                tl = ConvertTemperature(tm)
                ' Raw delta divided by samples per second gives seconds. Example: delta 40 at 4
                ' samples per second stores 10 plus DeltaOffset.
                DT0.Data(0, DataPos) = (dVal / DT0.SampPerSec) + DeltaOffset
                DT0.Data(1, DataPos) = pl
                DT0.Data(2, DataPos) = tl
                DataPos = DataPos + 1
                ' Growing when the write index passes the upper bound keeps one free column ready
                ' for the next packet.
                If DataPos > dto Then
                    dto = dto + 100
                    ReDim Preserve DT0.Data(3, dto)
                End If
            Loop
            ' Trims to exactly DataPos columns. With zero packets the upper bound becomes -1,
            ' which is an empty array.
            ReDim Preserve DT0.Data(3, DataPos - 1)
            DT0.NumSamples = DataPos   'readjust now that all samples have been read
        Catch ex As Exception
            MsgBox("Error:" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Error")
            result = False
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Turns raw packet counts into pressure, temperature and elapsed hours using the globals
    ''' loaded by GetCoefs and GetSerialNum. Both raw values are shifted by the offsets and scaled
    ''' by 0.01 to form the polynomial variables xt and xp. Pressure comes from the 2-D polynomial
    ''' in xt and xp. Temperature comes from the polynomial in xt for strain tools, or from the
    ''' fixed cubic otherwise.
    ''' </summary>
    Sub RawToFloat(ByRef RawPress As UInteger, ByRef RawTemp As UInteger, ByRef RawDelta As UInteger, ByRef fPress As Single, ByRef fTemp As Single, ByRef fTime As Single)
        Dim CnvrtFactor As Single = 1.0
        ' CnvrtFactor stays 1 for Imperial output and is the psi-to-kPa factor for Metric and Bar;
        ' ConvertPressure later divides by 100 for Bar.
        If SIUnits <> Imperial Then CnvrtFactor = ImperialToMetric   'for conversions inside CalcPoly
        fTemp = RawTemp
        fPress = RawPress
        If Not StrainTool Then   'Pressure or unknown or future tool type
            fTemp = fTemp / 256.0
            fPress = fPress / 256.0
        End If
        Dim xt As Single = ((fTemp - tco) * 0.01)
        Dim xp As Single = ((fPress - pco) * 0.01)
        If NumTempCoefs < 16 Then
            fPress = CalcPoly(xt, xp, PressCoefs, NumPressCoefs, 16)
        Else
            'if a Bison or higher tool, assume fPress is in MPa already
            fPress = CalcPoly(xt, xp, PressCoefs, NumPressCoefs, NumPressCoefs)
        End If
        If Not StrainTool Then   'Pressure or unknown or future tool type
            ' The non-strain branch also subtracts My.Settings.myAtm after unit conversion, while
            ' strain tools are only scaled.
            fPress = (fPress * (CnvrtFactor)) - My.Settings.myAtm
            ' Cubic in xt by Horner's rule, so TempCoefs must hold at least 4 entries.
            fTemp = TempCoefs(0) + (xt * (TempCoefs(1) + (xt * (TempCoefs(2) + (xt * TempCoefs(3))))))
        Else
            fPress = fPress * CnvrtFactor
            fTemp = CalcPoly(xt, xp, TempCoefs, NumTempCoefs, NumTempCoefs)

        End If
        ' This uses the module's SamplesPerSec, not DT0.SampPerSec. Example: delta 7200 at 1
        ' sample per second gives 2 hours.
        fTime = (RawDelta / 3600.0F) / SamplesPerSec
    End Sub
    ''' <summary>
    ''' Evaluates a square grid of coefficients as a polynomial in two variables. The grid side is
    ''' the square root of nP rounded to an integer, and nT is not used. The coefficient at index
    ''' j*N + i multiplies xt^i * xp^j. Example with nP = 4: Coef(0) + Coef(1)*xt + xp*(Coef(2) +
    ''' Coef(3)*xt).
    ''' </summary>
    Function CalcPoly(ByRef xt As Single, ByRef xp As Single, ByRef Coef() As Double, ByRef nP As Short, ByRef nT As Short) As Single

        Dim n, m, counter As Integer
        Dim NumCols As Integer = Math.Sqrt(nP)
        Dim NumRows As Integer = Math.Sqrt(nP)
        m = NumRows * NumCols - 1
        Dim TempX, TempY As Double
        TempY = 0.0
        For n = 0 To NumCols - 1
            ' Coefficients are consumed from the highest index downward, so each row is a Horner
            ' evaluation in xt and the outer loop is a Horner evaluation in xp.
            TempX = Coef(m)
            m -= 1
            For counter = 0 To NumRows - 2
                TempX = xt * TempX + Coef(m)
                m -= 1
            Next counter
            TempY = xp * TempY + TempX
        Next n
        Return TempY
    End Function
    ''' <summary>
    ''' Applies the absolute adjustment before the bar scaling, so bar output is (kPa + atmosphere)
    ''' / 100. Because press is ByRef, the caller's variable is changed as well.
    ''' </summary>
    Function ConvertPressure(ByRef press As Single) As Single
        If PRType = Absolute Then press = press + My.Settings.myAtm
        If SIUnits = Bar Then press = press / 100
        Return press
    End Function

    Function ConvertTemperature(ByRef temp As Single) As Single
        ' Celsius to Fahrenheit only for Imperial; e.g. 100 becomes 212. Because temp is ByRef,
        ' the caller's variable is changed too.
        If SIUnits = Imperial Then temp = (temp * (9.0 / 5.0)) + 32.0
        Return temp
    End Function

    ''' <summary>
    ''' Adds the seconds count to 1970-01-01 and shifts it by the machine's current UTC offset. It
    ''' then formats the result with the current culture's default date/time text. DateOnly keeps
    ''' the first 10 characters and Century = False drops the first two, both by character count of
    ''' that text.
    ''' </summary>
    Public Function DateTimeStampToString(ByRef LongDate As UInteger, Optional ByRef Century As Boolean = True, Optional ByRef DateOnly As Boolean = False) As String
        ' takes 32bit unsigned number and converts to date

        Dim ovLocalTimeOffset As Long

        ovLocalTimeOffset = (DateTime.Now - DateTime.UtcNow).TotalSeconds
        Dim objTemp As String = DateAdd("s", (LongDate + ovLocalTimeOffset), "1970, 1, 1").ToString
        If DateOnly = True Then
            objTemp = Left(objTemp, 10)
        End If
        If Century = False Then
            objTemp = Right(objTemp, objTemp.Length - 2)
        End If
        Return objTemp
    End Function
    ''' <summary>
    ''' Inverse of DateTimeStampToString: parses the string with the current culture, takes the
    ''' seconds since 1970-01-01 and removes the current UTC offset. Both directions use the offset
    ''' in effect now, so they round-trip each other. A string that cannot be parsed raises to the
    ''' caller.
    ''' </summary>
    Function DateStringToLong(ByVal ds As String) As UInteger
        Dim LongDate As UInteger
        Dim TimeStamp As DateTime
        Dim OffSet As Long = (DateTime.Now - DateTime.UtcNow).TotalSeconds
        TimeStamp = Convert.ToDateTime(ds)
        Dim Origin As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)
        Dim Diff As TimeSpan
        Diff = (TimeStamp - Origin)
        LongDate = Diff.TotalSeconds - OffSet
        Return LongDate
    End Function
    ''' <summary>
    ''' Formats a raw delta as hh:mm:ss, adding hundredths of a second when sps &gt; 1. Example:
    ''' 36062 at 4 samples per second is 9015.5 s, which gives "02:30:15.50".
    ''' </summary>
    Function DeltaToHMS(ByVal RawDelta As UInteger, ByVal sps As UShort) As String
        Dim TempSecFloat As Single = (RawDelta / sps)
        Dim TempMinShort As UShort = 0
        Dim TempHrsShort As UShort = 0
        Dim TimeStampStr As String = ""
        ' The \ operator converts the Single to a whole number by rounding before dividing, and
        ' the subtraction below keeps the fractional seconds.
        TempHrsShort = TempSecFloat \ 3600
        TempSecFloat = TempSecFloat - (TempHrsShort * 3600)
        TempMinShort = TempSecFloat \ 60
        TempSecFloat = TempSecFloat - (TempMinShort * 60)
        TimeStampStr = TempHrsShort.ToString("00") & ":" & TempMinShort.ToString("00") & ":"
        If sps > 1 Then
            TimeStampStr = TimeStampStr & TempSecFloat.ToString("00.00")
        Else
            TimeStampStr = TimeStampStr & TempSecFloat.ToString("00")
        End If
        Return TimeStampStr
    End Function
    ''' <summary>
    ''' Same hh:mm:ss layout from hours; e.g. 2.5 gives "02:30:00". Fractional seconds follow the
    ''' module's SamplesPerSec.
    ''' </summary>
    Function DeltaHrsToHMS(ByVal DeltaHrs As Single) As String
        Dim TempSecFloat As Single = DeltaHrs * 3600
        Dim TempMinShort As UShort = 0
        Dim TempHrsShort As UShort = 0
        Dim TimeStampStr As String = ""
        TempHrsShort = TempSecFloat \ 3600
        TempSecFloat = TempSecFloat - (TempHrsShort * 3600)
        TempMinShort = TempSecFloat \ 60
        TempSecFloat = TempSecFloat - (TempMinShort * 60)
        TimeStampStr = TempHrsShort.ToString("00") & ":" & TempMinShort.ToString("00") & ":"
        If SamplesPerSec > 1 Then
            TimeStampStr = TimeStampStr & TempSecFloat.ToString("00.00")
        Else
            TimeStampStr = TimeStampStr & TempSecFloat.ToString("00")
        End If
        Return TimeStampStr
    End Function
End Module
