<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGraphSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGraphSettings))
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboDateFormat = New System.Windows.Forms.ComboBox()
        Me.cboTimeFormat = New System.Windows.Forms.ComboBox()
        Me.cboTimeUnits = New System.Windows.Forms.ComboBox()
        Me.cboDisplayUnits = New System.Windows.Forms.ComboBox()
        Me.nudDecPlaces = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.nudAtm = New System.Windows.Forms.NumericUpDown()
        Me.FontDialog = New System.Windows.Forms.FontDialog()
        Me.btnAnnFont = New System.Windows.Forms.Button()
        Me.lblAnnFont = New System.Windows.Forms.Label()
        CType(Me.nudDecPlaces, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAtm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnUpdate
        '
        Me.btnUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUpdate.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnUpdate.Location = New System.Drawing.Point(12, 304)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(75, 23)
        Me.btnUpdate.TabIndex = 0
        Me.btnUpdate.Text = "Update"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(176, 304)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(53, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Date Format:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(53, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Time Format:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(61, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Time Units:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(38, 128)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Decimal Places:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(50, 102)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Display Units:"
        '
        'cboDateFormat
        '
        Me.cboDateFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDateFormat.FormattingEnabled = True
        Me.cboDateFormat.Items.AddRange(New Object() {"yyyy/MM/dd", "MM/dd/yyyy", "dd/MM/yyyy"})
        Me.cboDateFormat.Location = New System.Drawing.Point(126, 18)
        Me.cboDateFormat.Name = "cboDateFormat"
        Me.cboDateFormat.Size = New System.Drawing.Size(121, 21)
        Me.cboDateFormat.TabIndex = 10
        '
        'cboTimeFormat
        '
        Me.cboTimeFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTimeFormat.Enabled = False
        Me.cboTimeFormat.FormattingEnabled = True
        Me.cboTimeFormat.Items.AddRange(New Object() {"Elapsed Time", "Real-Time"})
        Me.cboTimeFormat.Location = New System.Drawing.Point(126, 45)
        Me.cboTimeFormat.Name = "cboTimeFormat"
        Me.cboTimeFormat.Size = New System.Drawing.Size(121, 21)
        Me.cboTimeFormat.TabIndex = 11
        '
        'cboTimeUnits
        '
        Me.cboTimeUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTimeUnits.FormattingEnabled = True
        Me.cboTimeUnits.Items.AddRange(New Object() {"Seconds", "Minutes", "Hours", "Days"})
        Me.cboTimeUnits.Location = New System.Drawing.Point(126, 72)
        Me.cboTimeUnits.Name = "cboTimeUnits"
        Me.cboTimeUnits.Size = New System.Drawing.Size(121, 21)
        Me.cboTimeUnits.TabIndex = 12
        '
        'cboDisplayUnits
        '
        Me.cboDisplayUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDisplayUnits.FormattingEnabled = True
        Me.cboDisplayUnits.Items.AddRange(New Object() {"Psig - F", "Psia - F", "kPag - C", "kPaa - C", "Barg - C", "Bara - C"})
        Me.cboDisplayUnits.Location = New System.Drawing.Point(126, 99)
        Me.cboDisplayUnits.Name = "cboDisplayUnits"
        Me.cboDisplayUnits.Size = New System.Drawing.Size(121, 21)
        Me.cboDisplayUnits.TabIndex = 13
        '
        'nudDecPlaces
        '
        Me.nudDecPlaces.Location = New System.Drawing.Point(127, 126)
        Me.nudDecPlaces.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.nudDecPlaces.Name = "nudDecPlaces"
        Me.nudDecPlaces.Size = New System.Drawing.Size(120, 20)
        Me.nudDecPlaces.TabIndex = 14
        Me.nudDecPlaces.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudDecPlaces.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 154)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(112, 13)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Atmospheric Pressure:"
        '
        'nudAtm
        '
        Me.nudAtm.DecimalPlaces = 2
        Me.nudAtm.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudAtm.Location = New System.Drawing.Point(127, 152)
        Me.nudAtm.Name = "nudAtm"
        Me.nudAtm.Size = New System.Drawing.Size(120, 20)
        Me.nudAtm.TabIndex = 16
        Me.nudAtm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudAtm.Value = New Decimal(New Integer() {1349, 0, 0, 131072})
        '
        'btnAnnFont
        '
        Me.btnAnnFont.Location = New System.Drawing.Point(12, 178)
        Me.btnAnnFont.Name = "btnAnnFont"
        Me.btnAnnFont.Size = New System.Drawing.Size(109, 23)
        Me.btnAnnFont.TabIndex = 17
        Me.btnAnnFont.Text = "Annotation Font"
        Me.btnAnnFont.UseVisualStyleBackColor = True
        '
        'lblAnnFont
        '
        Me.lblAnnFont.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAnnFont.Location = New System.Drawing.Point(127, 178)
        Me.lblAnnFont.Name = "lblAnnFont"
        Me.lblAnnFont.Size = New System.Drawing.Size(120, 112)
        Me.lblAnnFont.TabIndex = 18
        Me.lblAnnFont.Text = "lblAnnFont"
        '
        'frmGraphSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(263, 339)
        Me.Controls.Add(Me.lblAnnFont)
        Me.Controls.Add(Me.btnAnnFont)
        Me.Controls.Add(Me.nudAtm)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.nudDecPlaces)
        Me.Controls.Add(Me.cboDisplayUnits)
        Me.Controls.Add(Me.cboTimeUnits)
        Me.Controls.Add(Me.cboTimeFormat)
        Me.Controls.Add(Me.cboDateFormat)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnUpdate)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGraphSettings"
        Me.Text = "Graph Settings"
        CType(Me.nudDecPlaces, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAtm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboDateFormat As System.Windows.Forms.ComboBox
    Friend WithEvents cboTimeFormat As System.Windows.Forms.ComboBox
    Friend WithEvents cboTimeUnits As System.Windows.Forms.ComboBox
    Friend WithEvents cboDisplayUnits As System.Windows.Forms.ComboBox
    Friend WithEvents nudDecPlaces As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents nudAtm As System.Windows.Forms.NumericUpDown
    Friend WithEvents FontDialog As System.Windows.Forms.FontDialog
    Friend WithEvents btnAnnFont As System.Windows.Forms.Button
    Friend WithEvents lblAnnFont As System.Windows.Forms.Label
End Class
