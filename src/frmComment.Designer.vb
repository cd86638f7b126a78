<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmComment
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblPointInfo = New System.Windows.Forms.Label
        Me.chkPT = New System.Windows.Forms.CheckBox
        Me.chkDelta = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboComment = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(69, 99)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "(Max 25 characters)"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSave.Location = New System.Drawing.Point(12, 171)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 3
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(197, 171)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblPointInfo
        '
        Me.lblPointInfo.Location = New System.Drawing.Point(9, 9)
        Me.lblPointInfo.Name = "lblPointInfo"
        Me.lblPointInfo.Size = New System.Drawing.Size(197, 36)
        Me.lblPointInfo.TabIndex = 5
        Me.lblPointInfo.Text = "lblPointInfo"
        '
        'chkPT
        '
        Me.chkPT.AutoSize = True
        Me.chkPT.Location = New System.Drawing.Point(12, 115)
        Me.chkPT.Name = "chkPT"
        Me.chkPT.Size = New System.Drawing.Size(84, 17)
        Me.chkPT.TabIndex = 7
        Me.chkPT.Text = "Press/Temp"
        Me.chkPT.UseVisualStyleBackColor = True
        '
        'chkDelta
        '
        Me.chkDelta.AutoSize = True
        Me.chkDelta.Location = New System.Drawing.Point(12, 138)
        Me.chkDelta.Name = "chkDelta"
        Me.chkDelta.Size = New System.Drawing.Size(77, 17)
        Me.chkDelta.TabIndex = 8
        Me.chkDelta.Text = "Delta Time"
        Me.chkDelta.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Include"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Comment:"
        '
        'cboComment
        '
        Me.cboComment.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboComment.AutoCompleteSource = My.MySettings.Default.myAutoCmtLst
        Me.cboComment.DataBindings.Add(New System.Windows.Forms.Binding("AutoCompleteSource", My.MySettings.Default, "myAutoCmtLst", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cboComment.FormattingEnabled = True
        Me.cboComment.Location = New System.Drawing.Point(69, 76)
        Me.cboComment.Name = "cboComment"
        Me.cboComment.Size = New System.Drawing.Size(200, 21)
        Me.cboComment.TabIndex = 11
        '
        'frmComment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(284, 206)
        Me.ControlBox = False
        Me.Controls.Add(Me.cboComment)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkDelta)
        Me.Controls.Add(Me.chkPT)
        Me.Controls.Add(Me.lblPointInfo)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.Label2)
        Me.Name = "frmComment"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Enter Comment"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblPointInfo As System.Windows.Forms.Label
    Friend WithEvents chkPT As System.Windows.Forms.CheckBox
    Friend WithEvents chkDelta As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboComment As System.Windows.Forms.ComboBox
End Class
