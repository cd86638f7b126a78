Imports cydaTo

''' <summary>The rules under the drawing: header readers, conversions and the record reader.</summary>
Public Class MainModuleTests
    ''' <summary>
    ''' Reads from a copy in memory, so the file on disk is not held open.
    ''' </summary>
    Function Reader(ByVal file As String) As BinaryReader
        Return New BinaryReader(New MemoryStream(IO.File.ReadAllBytes(file)))
    End Function

    ''' <summary>A header with only the words at 0x80 (battery on, on and off bottom) set.</summary>
    Function Bottom(ByVal batOn As UInteger, ByVal onBot As UInteger, ByVal offBot As UInteger, ByVal maxD As UInteger) As UInteger()
        ' Bytes 0 to 0x8B, enough for the three words at 0x80, 0x84 and 0x88.
        Dim bytes(&H8B) As Byte
        BitConverter.GetBytes(batOn).CopyTo(bytes, &H80)
        BitConverter.GetBytes(onBot).CopyTo(bytes, &H84)
        BitConverter.GetBytes(offBot).CopyTo(bytes, &H88)
        Dim b, o, f As UInteger
        GetOnOffBottom(New BinaryReader(New MemoryStream(bytes)), b, o, f, maxD, "")
        Return {b, o, f}
    End Function

    <Fact>
    Sub HeaderReadersReadTheToolAndAFailedReadSaysWhich()
        Dim dt As New DT0Info With {.File = PressureFile("P.DT0", 123456)}
        Dim em As String = ""
        GetDTInfo(dt, em)
        Assert.Equal("", em)
        Assert.Equal("P5678", dt.SerialNum)
        Assert.False(StrainTool)
        ' Ten records, 10 s apart, so the sample rate read is 10.
        Assert.Equal(10UI, dt.NumSamples)
        Assert.Equal(10US, dt.SampRate)
        ' The last record's time less the first is 5090 − 5000 = 90, and 90 / 3600 = 0.025 h.
        Assert.Equal(90UI, dt.MaxDeltaRaw)
        Assert.Equal(0.025, dt.MaxDeltaTime)
        Assert.Equal(123456UI, dt.BatteryOn)
        ' WriteDT0 leaves the off-bottom word 0, which is not above on-bottom, so it falls back to
        ' the 90 of the span.
        Assert.Equal(90UI, dt.OffBottom)

        Dim bytes(&H97) As Byte
        bytes(9) = 13
        bytes(&HB) = 80
        Dim spSec As UShort
        Dim pump As Boolean
        ' The byte at 9 comes back as the tool type; with the byte at 0xB set, the reader gives 16
        ' per second and sets pump.
        Assert.Equal(13, GetToolType(New BinaryReader(New MemoryStream(bytes)), spSec, pump, em))
        Assert.Equal(16US, spSec)
        Assert.True(pump)

        Dim strain As Boolean
        ' Four bytes are too few for a serial number: the reader returns "" with its message and
        ' leaves strain True.
        Assert.Equal("", GetSerialNum(New BinaryReader(New MemoryStream(New Byte(3) {})), strain, em))
        Assert.Equal("Error getting serial number", em)
        Assert.True(strain)
        ' A file that holds only a serial fails at the max delta time and leaves NumSamples at 0.
        File.WriteAllBytes(Path.Combine(Dir, "SHORT.DT0"), Text.Encoding.ASCII.GetBytes("P12345678"))
        dt.File = Path.Combine(Dir, "SHORT.DT0")
        GetDTInfo(dt, em)
        Assert.Equal("Error getting max delta time", em)
        Assert.Equal(0UI, dt.NumSamples)
    End Sub

    <Fact>
    Sub OnAndOffBottomStayWithinBatteryOnAndMaxDelta()
        ' 1600 − 1000 = 600 on bottom; 5000 − 1000 = 4000 is above the 3000 span, so it is capped
        ' at 3000.
        Assert.Equal({1000UI, 600UI, 3000UI}, Bottom(1000, 1600, 5000, 3000))
        ' On-bottom before battery-on gives 0; off-bottom is 3000 − 1000 = 2000.
        Assert.Equal({1000UI, 0UI, 2000UI}, Bottom(1000, 900, 3000, 3000))
        ' An off-bottom word of 1500, below on-bottom's 1600, falls back to the span, 3000.
        Assert.Equal({1000UI, 600UI, 3000UI}, Bottom(1000, 1600, 1500, 3000))
    End Sub

    <Fact>
    Sub RawToFloatScalesStrainAndPressureToolsApart()
        NumPressCoefs = 4
        NumTempCoefs = 4
        PressCoefs = {0, 0, 100, 0}
        TempCoefs = {0, 100, 0, 0}
        tco = 0
        pco = 0
        SamplesPerSec = 8
        SIUnits = Imperial
        Global.cydaTo.My.MySettings.Default.myAtm = 10
        Dim p, t, h As Single
        StrainTool = True
        ' A strain tool's raw values come back as they are, and 28800 / 8 per second = 3600 s =
        ' 1.0 h.
        RawToFloat(1234, 56, 28800, p, t, h)
        Assert.Equal({1234.0F, 56.0F, 1.0F}, {p, t, h})
        StrainTool = False
        ' A pressure tool's raw 200 × 256 gives 200 psi, less the atmosphere setting of 10, which
        ' is 190.
        RawToFloat(200 * 256, 60 * 256, 0, p, t, h)
        Assert.Equal(190.0F, p)
        Assert.Equal(60, t, 4)
        SIUnits = Metric
        StrainTool = True
        RawToFloat(100, 0, 0, p, t, h)
        ' 100 psi in metric units is 100 × 6.894757 kPa.
        Assert.Equal(689.4757, p, 3)
    End Sub

    <Fact>
    Sub CalcPolyUsesASquareGrid()
        Dim c(15) As Double
        c(5) = 1
        ' With 16 coefficients on a 4 × 4 grid, index 5 is the x·y term: 2 × 3 = 6.
        Assert.Equal(6.0F, CalcPoly(2, 3, c, 16, 16))
        Dim d(25) As Double
        d(24) = 1
        d(25) = 1000
        ' A count of 26 uses a 5 × 5 grid, so index 24 is x⁴y⁴ = 16 × 81 and index 25 lies outside
        ' it.
        Assert.Equal(16.0F * 81, CalcPoly(2, 3, d, 26, 26))
    End Sub

    <Fact>
    Sub ConversionsFollowTheDisplayUnits()
        Global.cydaTo.My.MySettings.Default.myAtm = 93
        SIUnits = Bar
        PRType = Absolute
        ' Absolute adds myAtm: (1007 + 93) / 100 = 11; gauge gives 1007 / 100 = 10.07.
        Assert.Equal(11.0F, ConvertPressure(1007))
        PRType = Gauge
        Assert.Equal(10.07F, ConvertPressure(1007))
        SIUnits = Imperial
        Assert.Equal(212.0F, ConvertTemperature(100))
        SIUnits = Metric
        Assert.Equal(100.0F, ConvertTemperature(100))
    End Sub

    <Fact>
    Sub DataOffsetFollowsSingleAndDoubleCoefficientBlocks()
        Dim bytes(&H97) As Byte
        BitConverter.GetBytes(16S).CopyTo(bytes, &H8C)
        BitConverter.GetBytes(4S).CopyTo(bytes, &H8E)
        ' Counts at 0x8C and 0x8E and two Singles end at 0x98, and 20 four-byte coefficients bring
        ' it to 0xE8.
        Assert.Equal(&HE8US, GetDataOffset(New BinaryReader(New MemoryStream(bytes)), ""))
        BitConverter.GetBytes(36S).CopyTo(bytes, &H8C)
        Assert.Equal(&H1C8US, GetDataOffset(New BinaryReader(New MemoryStream(bytes)), ""))
        Dim em As String = ""
        ' A stream ending at 0x8D cannot hold the counts, so the result is 0 with a message.
        Assert.Equal(0US, GetDataOffset(New BinaryReader(New MemoryStream(New Byte(&H8D) {})), em))
        Assert.Equal("Error getting data offset", em)
    End Sub

    <Fact>
    Sub SampleCountComesFromTheRecordsWhenTheHeaderHasNone()
        Dim times() As UInteger = {0, 10, 20, 30, 40, 50, 60}
        Dim vals() As Double = {1, 2, 3, 4, 5, 6, 7}
        For Each endBlock As Boolean In {False, True}
            ' A header count of 0 leaves the count to the records, with and without a trailing end
            ' block.
            Dim file As String = WriteDT0("N.DT0", "S1", 0, times, vals, vals, 0, endBlock)
            Using fs As New FileStream(file, FileMode.Open, FileAccess.Read)
                Assert.Equal(7UI, GetNumSamples(fs, New BinaryReader(fs), ""))
                ' The span is the last time less the first, 60 − 0.
                Assert.Equal(60UI, GetMaxDelta(fs, New BinaryReader(fs), ""))
            End Using
        Next
        ' An unset hours field (all bytes 0xFF) also leaves the span to the records.
        Using fs As New FileStream(WriteDT0("N.DT0", "S1", 0, times, vals, vals), FileMode.Open, FileAccess.ReadWrite)
            ' 0x7C holds the hours field, set here to all 0xFF bytes.
            fs.Position = &H7C
            fs.Write(New Byte() {255, 255, 255, 255}, 0, 4)
            Dim em As String = ""
            Assert.Equal(60UI, GetMaxDelta(fs, New BinaryReader(fs), em))
            Assert.Equal("", em)
        End Using
    End Sub

    <Fact>
    Sub ReadDTFileReadsPastALowHeaderCountAndStopsAtTheEndMarker()
        Dim times(149) As UInteger
        Dim vals(149) As Double
        For n As Integer = 0 To 149
            times(n) = 500 + n * 2
            vals(n) = n
        Next
        SIUnits = Metric
        PRType = Gauge
        DeltaOffset = 7
        DT0.SampPerSec = 2
        DT0.NumSamples = 3
        StrainTool = True
        ' The header says 3 samples, but reading goes on to the end marker and takes all 150
        ' records.
        Assert.True(ReadDTFile(Reader(WriteDT0("R.DT0", "S1", 0, times, vals, vals, 3, True))))
        Assert.Equal(150UI, DT0.NumSamples)
        Assert.Equal(149, DT0.Data.GetUpperBound(1))
        ' The last record's row 0 value is 149 plus the DeltaOffset of 7.
        Assert.Equal(149 + 7, DT0.Data(0, 149))
        ' Row 2 holds the value 149 unchanged, since a metric temperature is not converted.
        Assert.Equal(149, DT0.Data(2, 149), 4)
    End Sub
End Class
