Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Runtime.Serialization
Imports ZedGraph

''' <summary>
''' Members that frmChart calls on its ZedGraphControl and that ZedGraph itself does not have.
''' </summary>
Module ZedGraphExtensions
    ''' <summary>
    ''' Finds the graph object under mousePt and keeps its GraphObjList index, or -1 over none, in the
    ''' control's Tag for the call without a point.
    ''' </summary>
    <Extension()>
    Public Function MouseOverObject(ByVal zg As ZedGraphControl, ByVal mousePt As PointF) As Integer
        Dim nearest As Object = Nothing
        Dim ind As Integer = -1
        Using g As Graphics = zg.CreateGraphics()
            If Not zg.GraphPane.FindNearestObject(mousePt, g, nearest, ind) OrElse Not TypeOf nearest Is GraphObj Then ind = -1
        End Using
        zg.Tag = ind
        Return ind
    End Function

    ''' <summary>
    ''' The index that the last call with a point found, so that a context menu item, clicked after
    ''' the mouse has left the chart, still acts on the object that was under it.
    ''' </summary>
    <Extension()>
    Public Function MouseOverObject(ByVal zg As ZedGraphControl) As Integer
        If TypeOf zg.Tag Is Integer Then Return zg.Tag
        Return -1
    End Function

    ''' <summary>
    ''' Writes the control's MasterPane, with its curves, axes and graph objects, to fileName as XML.
    ''' Returns 1, or 0 on a failure.
    ''' </summary>
    <Extension()>
    Public Function SaveMasterPane(ByVal zg As ZedGraphControl, ByVal fileName As String) As Integer
        Try
            Using fs As New FileStream(fileName, FileMode.Create)
                Dim xml As New NetDataContractSerializer()
                xml.WriteObject(fs, zg.MasterPane)
            End Using
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Reads a MasterPane that SaveMasterPane wrote and shows it in the control. Returns 1, or 0 on
    ''' a failure, leaving the control as it was.
    ''' </summary>
    <Extension()>
    Public Function ReadMasterPane(ByVal zg As ZedGraphControl, ByVal fileName As String) As Integer
        Try
            Using fs As New FileStream(fileName, FileMode.Open, FileAccess.Read)
                Dim xml As New NetDataContractSerializer()
                zg.MasterPane = CType(xml.ReadObject(fs), MasterPane)
            End Using
            zg.AxisChange()
            zg.Invalidate()
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function
End Module
