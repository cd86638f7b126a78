Imports System.Reflection
Imports cydaTo

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: .DT0 files written from the layout in MainModule's comments, a fresh
''' start of the program's forms and settings, the program's private handlers, and answers to the
''' modal dialogs that a test's path opens.
''' </summary>
Module Helpers
    Public ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "cydaTo.Tests")
    ''' <summary>Captions of the dialogs answered so far.</summary>
    Public ReadOnly Answered As New List(Of String)
    Private ReadOnly Tickers As New List(Of Timer)

    ''' <summary>
    ''' Writes a .DT0 file: serial at 0, header sample count at 0x68, battery-on time at 0x80, the
    ''' coefficient block at 0x8C (4 Single pressure coefficients 0, 0, 100, 0 and 4 temperature
    ''' coefficients 0, 100, 0, 0, offsets 0), then a 10-byte record (3-byte temperature, 3-byte
    ''' pressure, 4-byte time) per sample. These coefficients make a strain tool's raw values the
    ''' values themselves, and a pressure tool's ("P" serial) raw values 256 times them. endBlock
    ''' adds the trailing block that an end marker announces.
    ''' </summary>
    Function WriteDT0(ByVal name As String, ByVal serial As String, ByVal batteryOn As UInteger, ByVal times() As UInteger,
                      ByVal press() As Double, ByVal temps() As Double, Optional ByVal headerCount As Integer = -1,
                      Optional ByVal endBlock As Boolean = False) As String
        Directory.CreateDirectory(Dir)
        Dim file As String = Path.Combine(Dir, name)
        IO.File.Delete(Left(file, Len(file) - 3) & "CT" & Right(file, 1))
        Dim scale As Double = If(serial.StartsWith("P"), 256, 1)
        Using bw As New BinaryWriter(New FileStream(file, FileMode.Create))
            bw.Write(New Byte(&H97) {})
            bw.Seek(0, SeekOrigin.Begin)
            bw.Write(Text.Encoding.ASCII.GetBytes(serial))
            bw.Seek(&H68, SeekOrigin.Begin)
            bw.Write(CUInt(If(headerCount < 0, times.Length, headerCount)))
            bw.Seek(&H80, SeekOrigin.Begin)
            bw.Write(batteryOn)
            bw.Seek(&H8C, SeekOrigin.Begin)
            bw.Write(CShort(4))
            bw.Write(CShort(4))
            bw.Write(0.0F)
            bw.Write(0.0F)
            For Each c As Single In {0, 0, 100, 0, 0, 100, 0, 0}
                bw.Write(c)
            Next
            For n As Integer = 0 To times.Length - 1
                Dim t As Integer = temps(n) * scale
                Dim p As Integer = press(n) * scale
                bw.Write(New Byte() {t And 255, (t >> 8) And 255, (t >> 16) And 255, p And 255, (p >> 8) And 255, (p >> 16) And 255})
                bw.Write(times(n))
            Next
            If endBlock Then
                bw.Write(Text.Encoding.ASCII.GetBytes("<US>"))
                bw.Write(New Byte(5) {})
                bw.Write(CUShort(18))
                bw.Write(CUShort(0))
                bw.Write(Text.Encoding.ASCII.GetBytes("<UE>"))
            End If
        End Using
        Return file
    End Function

    ''' <summary>Ten samples, 10 s apart, of a strain tool, pressure 100 + 10n and temperature 50 + n.</summary>
    Function StrainFile(ByVal name As String, ByVal batteryOn As UInteger) As String
        Return WriteDT0(name, "S1234", batteryOn, Array.ConvertAll(Ramp(1000, 10), Function(t) CUInt(t)), Ramp(100, 10), Ramp(50, 1))
    End Function

    ''' <summary>Ten samples, 10 s apart, of a pressure tool, pressure 200.5 + 10n and temperature 60.25 + n.</summary>
    Function PressureFile(ByVal name As String, ByVal batteryOn As UInteger) As String
        Return WriteDT0(name, "P5678", batteryOn, Array.ConvertAll(Ramp(5000, 10), Function(t) CUInt(t)), Ramp(200.5, 10), Ramp(60.25, 1))
    End Function

    Function Ramp(ByVal first As Double, ByVal stepSize As Double) As Double()
        Dim d(9) As Double
        For n As Integer = 0 To 9
            d(n) = first + n * stepSize
        Next
        Return d
    End Function

    ''' <summary>
    ''' A fresh start: default settings, no files listed, module state cleared, and frmChart loaded
    ''' as the start loads it (the test runner's own arguments are an invalid file name, whose
    ''' message is answered).
    ''' </summary>
    Function NewChart() As frmChart
        ' Mono's Reset changes only settings already read, so one is read first.
        Dim read As Decimal = Global.cydaTo.My.MySettings.Default.myAtm
        Global.cydaTo.My.MySettings.Default.Reset()
        Global.cydaTo.My.MyProject.Forms.frmChart = Nothing
        Global.cydaTo.My.MyProject.Forms.frmOpenFiles = Nothing
        Global.cydaTo.My.MyProject.Forms.frmSelectMoveFile = Nothing
        Global.cydaTo.My.MyProject.Forms.frmGraphSettings = Nothing
        Global.cydaTo.My.MyProject.Forms.frmGraphScale = Nothing
        PColor.Clear()
        TColor.Clear()
        LoadCmtFile.Clear()
        MoveFileNum = 0
        StartMove = False
        _isDragging = False
        Answered.Clear()
        Tickers.ForEach(Sub(t) t.Dispose())
        Tickers.Clear()
        Dim frm As frmChart = Global.cydaTo.My.MyProject.Forms.frmChart
        If Command() <> "" Then Answer(AddressOf PressOK)
        frm.Show()
        Return frm
    End Function

    ''' <summary>
    ''' Fills the file name box of Mono's file dialog with the files, quoted when there are several,
    ''' and presses its Open or Save button.
    ''' </summary>
    Sub ChooseFiles(ByVal f As Form, ParamArray files() As String)
        Dim name As ComboBox = Nothing
        For Each c As Control In f.Controls
            If c.GetType() Is GetType(ComboBox) Then name = c
        Next
        name.Text = If(files.Length = 1, files(0), """" & String.Join(""" """, files) & """")
        For Each c As Control In f.Controls
            If TypeOf c Is Button AndAlso (c.Text = "Open" Or c.Text = "Save") Then CType(c, Button).PerformClick()
        Next
    End Sub

    ''' <summary>File > Open DT0 File, Add of the files, then Update.</summary>
    Sub Draw(ByVal frm As frmChart, ParamArray files() As String)
        Answer(Sub(f)
                   Dim dlg As frmOpenFiles = f
                   Answer(Sub(fd) ChooseFiles(fd, files))
                   dlg.btnAdd.PerformClick()
                   dlg.btnUpdate.PerformClick()
               End Sub)
        CallPrivate(frm, "OpenToolStripMenuItem_Click", Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>A new start with a strain tool's A.DT0 and, 300 s later, a pressure tool's B.DT0 drawn.</summary>
    Function TwoFiles() As frmChart
        Dim frm As frmChart = NewChart()
        Draw(frm, StrainFile("A.DT0", 1000000), PressureFile("B.DT0", 1000300))
        Return frm
    End Function

    Sub PressOK(ByVal f As Form)
        f.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>Calls a private member of obj.</summary>
    Function CallPrivate(ByVal obj As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return obj.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(obj, args)
    End Function

    ''' <summary>
    ''' Answers the next modal dialogs, one action each, in order, from a timer that ticks while
    ''' the dialog's own loop runs.
    ''' </summary>
    Sub Answer(ParamArray actions() As Action(Of Form))
        Dim pending As New Queue(Of Action(Of Form))(actions)
        Dim seen As New HashSet(Of Form)
        Dim ticker As New Timer With {.Interval = 50}
        Tickers.Add(ticker)
        AddHandler ticker.Tick, Sub()
                                     Dim top As Form = Nothing
                                     For Each f As Form In Application.OpenForms
                                         If f.Modal AndAlso f.Visible Then top = f
                                     Next
                                     If top Is Nothing OrElse Not seen.Add(top) Then Exit Sub
                                     Answered.Add(top.Text)
                                     If pending.Count = 1 Then ticker.Dispose()
                                     pending.Dequeue()(top)
                                 End Sub
        ticker.Start()
    End Sub
End Module
