Public Class frmOpenFiles
    ''' <summary>
    ''' Set to True when a file is added or removed, a check changes, or "Load delta 0" changes. The
    ''' caller resets it before showing the dialog and redraws only when it is True.
    ''' </summary>
    Public Changes As Boolean = False

    Private Sub frmOpenFiles_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        chkLoadDelta0.Checked = My.Settings.myLoadDelta0
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        If My.Settings.myLoadDelta0 <> chkLoadDelta0.Checked Then
            My.Settings.myLoadDelta0 = chkLoadDelta0.Checked
            Changes = True
        End If
        My.Settings.Save()
        Me.Close()
    End Sub

    ''' <summary>
    ''' LoadCmtFile, PColor and TColor run parallel to the file list, so each added file gets an
    ''' entry in all three, coloured as frmChart_Load colours the first, the second and any later
    ''' file. A file already listed is not added again.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        If ofdAddFiles.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        For Each fn As String In ofdAddFiles.FileNames
            If Not clstOpenFiles.Items.Contains(fn) Then
                clstOpenFiles.Items.Add(fn, True)
                LoadCmtFile.Add(True)
                If clstOpenFiles.Items.Count = 1 Then
                    PColor.Add(Color.Blue)
                    TColor.Add(Color.Red)
                ElseIf clstOpenFiles.Items.Count = 2 Then
                    PColor.Add(Color.Lime)
                    TColor.Add(Color.Orange)
                Else
                    PColor.Add(Color.Black)
                    TColor.Add(Color.Black)
                End If
                Changes = True
            End If
        Next
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim ind As Integer = clstOpenFiles.SelectedIndex
        If ind < 0 Then Exit Sub
        clstOpenFiles.Items.RemoveAt(ind)
        LoadCmtFile.RemoveAt(ind)
        PColor.RemoveAt(ind)
        TColor.RemoveAt(ind)
        Changes = True
    End Sub

    Private Sub clstOpenFiles_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles clstOpenFiles.ItemCheck
        Changes = True
    End Sub
End Class
