<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGraphScale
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGraphScale))
        Me.chkTimeAuto = New System.Windows.Forms.CheckBox
        Me.chkTempAuto = New System.Windows.Forms.CheckBox
        Me.chkPressAuto = New System.Windows.Forms.CheckBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.nudTimeMax = New System.Windows.Forms.NumericUpDown
        Me.nudTimeMin = New System.Windows.Forms.NumericUpDown
        Me.Label11 = New System.Windows.Forms.Label
        Me.nudTempMax = New System.Windows.Forms.NumericUpDown
        Me.nudTempMin = New System.Windows.Forms.NumericUpDown
        Me.nudPressMax = New System.Windows.Forms.NumericUpDown
        Me.nudPressMin = New System.Windows.Forms.NumericUpDown
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.btnUpdate = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblPress = New System.Windows.Forms.Label
        Me.lblTemp = New System.Windows.Forms.Label
        Me.lblTime = New System.Windows.Forms.Label
        CType(Me.nudTimeMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTimeMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTempMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTempMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPressMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPressMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkTimeAuto
        '
        Me.chkTimeAuto.AutoSize = True
        Me.chkTimeAuto.Location = New System.Drawing.Point(87, 93)
        Me.chkTimeAuto.Name = "chkTimeAuto"
        Me.chkTimeAuto.Size = New System.Drawing.Size(15, 14)
        Me.chkTimeAuto.TabIndex = 6
        Me.chkTimeAuto.UseVisualStyleBackColor = True
        '
        'chkTempAuto
        '
        Me.chkTempAuto.AutoSize = True
        Me.chkTempAuto.Location = New System.Drawing.Point(87, 67)
        Me.chkTempAuto.Name = "chkTempAuto"
        Me.chkTempAuto.Size = New System.Drawing.Size(15, 14)
        Me.chkTempAuto.TabIndex = 3
        Me.chkTempAuto.UseVisualStyleBackColor = True
        '
        'chkPressAuto
        '
        Me.chkPressAuto.AutoSize = True
        Me.chkPressAuto.Location = New System.Drawing.Point(87, 41)
        Me.chkPressAuto.Name = "chkPressAuto"
        Me.chkPressAuto.Size = New System.Drawing.Size(15, 14)
        Me.chkPressAuto.TabIndex = 0
        Me.chkPressAuto.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(79, 19)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(29, 13)
        Me.Label12.TabIndex = 45
        Me.Label12.Text = "Auto"
        '
        'nudTimeMax
        '
        Me.nudTimeMax.DecimalPlaces = 2
        Me.nudTimeMax.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudTimeMax.Location = New System.Drawing.Point(204, 91)
        Me.nudTimeMax.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudTimeMax.Name = "nudTimeMax"
        Me.nudTimeMax.Size = New System.Drawing.Size(90, 20)
        Me.nudTimeMax.TabIndex = 8
        Me.nudTimeMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nudTimeMin
        '
        Me.nudTimeMin.DecimalPlaces = 2
        Me.nudTimeMin.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudTimeMin.Location = New System.Drawing.Point(108, 91)
        Me.nudTimeMin.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudTimeMin.Name = "nudTimeMin"
        Me.nudTimeMin.Size = New System.Drawing.Size(90, 20)
        Me.nudTimeMin.TabIndex = 7
        Me.nudTimeMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 93)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(33, 13)
        Me.Label11.TabIndex = 42
        Me.Label11.Text = "Time:"
        '
        'nudTempMax
        '
        Me.nudTempMax.DecimalPlaces = 2
        Me.nudTempMax.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudTempMax.Location = New System.Drawing.Point(204, 65)
        Me.nudTempMax.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudTempMax.Name = "nudTempMax"
        Me.nudTempMax.Size = New System.Drawing.Size(90, 20)
        Me.nudTempMax.TabIndex = 5
        Me.nudTempMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nudTempMin
        '
        Me.nudTempMin.DecimalPlaces = 2
        Me.nudTempMin.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudTempMin.Location = New System.Drawing.Point(108, 65)
        Me.nudTempMin.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudTempMin.Name = "nudTempMin"
        Me.nudTempMin.Size = New System.Drawing.Size(90, 20)
        Me.nudTempMin.TabIndex = 4
        Me.nudTempMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nudPressMax
        '
        Me.nudPressMax.DecimalPlaces = 2
        Me.nudPressMax.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudPressMax.Location = New System.Drawing.Point(204, 39)
        Me.nudPressMax.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudPressMax.Name = "nudPressMax"
        Me.nudPressMax.Size = New System.Drawing.Size(90, 20)
        Me.nudPressMax.TabIndex = 2
        Me.nudPressMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nudPressMin
        '
        Me.nudPressMin.DecimalPlaces = 2
        Me.nudPressMin.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudPressMin.Location = New System.Drawing.Point(108, 39)
        Me.nudPressMin.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudPressMin.Name = "nudPressMin"
        Me.nudPressMin.Size = New System.Drawing.Size(90, 20)
        Me.nudPressMin.TabIndex = 1
        Me.nudPressMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(229, 19)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(51, 13)
        Me.Label10.TabIndex = 37
        Me.Label10.Text = "Maximum"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(136, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 13)
        Me.Label9.TabIndex = 36
        Me.Label9.Text = "Minimum"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 67)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(70, 13)
        Me.Label8.TabIndex = 35
        Me.Label8.Text = "Temperature:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 41)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 13)
        Me.Label7.TabIndex = 34
        Me.Label7.Text = "Pressure:"
        '
        'btnUpdate
        '
        Me.btnUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUpdate.Location = New System.Drawing.Point(12, 135)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(75, 23)
        Me.btnUpdate.TabIndex = 9
        Me.btnUpdate.Text = "Update"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(289, 135)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblPress
        '
        Me.lblPress.AutoSize = True
        Me.lblPress.Location = New System.Drawing.Point(300, 41)
        Me.lblPress.Name = "lblPress"
        Me.lblPress.Size = New System.Drawing.Size(43, 13)
        Me.lblPress.TabIndex = 51
        Me.lblPress.Text = "lblPress"
        '
        'lblTemp
        '
        Me.lblTemp.AutoSize = True
        Me.lblTemp.Location = New System.Drawing.Point(300, 67)
        Me.lblTemp.Name = "lblTemp"
        Me.lblTemp.Size = New System.Drawing.Size(44, 13)
        Me.lblTemp.TabIndex = 52
        Me.lblTemp.Text = "lblTemp"
        '
        'lblTime
        '
        Me.lblTime.AutoSize = True
        Me.lblTime.Location = New System.Drawing.Point(300, 93)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(40, 13)
        Me.lblTime.TabIndex = 53
        Me.lblTime.Text = "lblTime"
        '
        'frmGraphScale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(376, 170)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.lblTemp)
        Me.Controls.Add(Me.lblPress)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.chkTimeAuto)
        Me.Controls.Add(Me.chkTempAuto)
        Me.Controls.Add(Me.chkPressAuto)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.nudTimeMax)
        Me.Controls.Add(Me.nudTimeMin)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.nudTempMax)
        Me.Controls.Add(Me.nudTempMin)
        Me.Controls.Add(Me.nudPressMax)
        Me.Controls.Add(Me.nudPressMin)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGraphScale"
        Me.Text = "Graph Scale"
        CType(Me.nudTimeMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTimeMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTempMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTempMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPressMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPressMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkTimeAuto As System.Windows.Forms.CheckBox
    Friend WithEvents chkTempAuto As System.Windows.Forms.CheckBox
    Friend WithEvents chkPressAuto As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents nudTimeMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudTimeMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents nudTempMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudTempMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudPressMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudPressMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblPress As System.Windows.Forms.Label
    Friend WithEvents lblTemp As System.Windows.Forms.Label
    Friend WithEvents lblTime As System.Windows.Forms.Label
End Class
