Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.cydaTo.frmChart
        End Sub
    End Class
End Namespace
