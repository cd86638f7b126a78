Imports System.IO

'This is a comment dialog box (single line text)
'It also autocompletes comments based on a text file stored in the application data area
'A few variables are set to return values to the caller.. to show whats being edited and passed back before the close event
Public Class frmComment
    Public cmtFmt As UInt16 'this varaible contains the formt of the comment (0=Blank, 1= Comment Only, 2=Press/Temp, 4=Delta Time) - Comments use a bitwise add of 1+Either #2/#4
    Dim MaxAutoCompletes As UInt16 = 100
    Dim MyAutoCompletes As New AutoCompleteStringCollection
    Dim MyAutoCompletePath As String = FileIO.SpecialDirectories.CurrentUserApplicationData & "\MyAutoCompletes.txt"

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim i As Integer = 0
        Dim FileContent() As String


        '****Comment and Formatting logic******
        'Add the text to the file

        For i = 0 To MyAutoCompletes.Count - 1 'Search to see if the term is in the list (only if in list do we not add it)
            If cboComment.Text = MyAutoCompletes.Item(i) Then Exit For
        Next

        ' The loop only ends with i equal to Count when no exact match was found, so a repeated
        ' term is not added twice.
        If i = MyAutoCompletes.Count Then MyAutoCompletes.Add(cboComment.Text) 'Add Term because it does not exist

        ' New terms are added at the end, so removing index 0 drops the oldest until at most 100
        ' remain.
        While MyAutoCompletes.Count > MaxAutoCompletes
            MyAutoCompletes.RemoveAt(0)
        End While

        ReDim FileContent(MyAutoCompletes.Count - 1)
        For i = 0 To MyAutoCompletes.Count - 1 ' Fill the file content
            FileContent(i) = MyAutoCompletes.Item(i)
        Next
        'Writes out all the text in 1 shot
        System.IO.File.WriteAllLines(MyAutoCompletePath, FileContent)


        'Store the actual comment format
        cmtFmt = 0
        ' Example: text with both boxes checked gives 1+2+4 = 7.
        If cboComment.Text <> "" Then cmtFmt += 1
        If chkPT.Checked Then cmtFmt += 2
        If chkDelta.Checked Then cmtFmt += 4
        My.Settings.Save()

        Me.Close()
    End Sub

    Private Sub frmComment_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim i As UInt16
        Dim fmt As UInt16
        Dim fileData As IO.StreamReader

        chkDelta.Checked = False
        chkPT.Checked = False

        If Not System.IO.File.Exists(MyAutoCompletePath) Then 'First Run
            Dim CreateDefualts(2) As String
            CreateDefualts(0) = "Comment"
            CreateDefualts(1) = "Pressure"
            CreateDefualts(2) = "Temperature"
            System.IO.File.WriteAllLines(MyAutoCompletePath, CreateDefualts)
        End If

        fileData = Nothing
        i = 0
        If System.IO.File.Exists(MyAutoCompletePath) Then
            fileData = File.OpenText(MyAutoCompletePath)
            ' Only the first MaxAutoCompletes lines are read, and any extra lines are ignored.
            While Not fileData.EndOfStream And i < MaxAutoCompletes
                MyAutoCompletes.Add(fileData.ReadLine)
                i += 1
            End While
            fileData.Close()
        End If

        ' Assign a custom source.
        cboComment.AutoCompleteCustomSource = MyAutoCompletes
        ' This replaces the settings-bound source set in the designer.
        cboComment.AutoCompleteSource = AutoCompleteSource.CustomSource
        ' Assign an AutoCompleteMode.
        cboComment.AutoCompleteMode = AutoCompleteMode.SuggestAppend


        'Assign Current Variable Values to the Form
        fmt = cmtFmt
        ' Bits are peeled off from the highest down, so 4 must be tested before 2. For example, 7
        ' sets Delta, leaves 3, sets Press/Temp and leaves 1, which is not shown on the form.
        If fmt >= 4 Then
            chkDelta.Checked = True
            fmt -= 4
        End If

        If fmt >= 2 Then
            chkPT.Checked = True
            fmt -= 2
        End If

    End Sub

End Class
