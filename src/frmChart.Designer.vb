<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChart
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChart))
        Me.zgControl = New ZedGraph.ZedGraphControl()
        Me.msChartFrom = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveChartAsXMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenXMLChartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PageSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.SaveXMLDialog = New System.Windows.Forms.SaveFileDialog()
        Me.OpenXMLDialog = New System.Windows.Forms.OpenFileDialog()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.msChartFrom.SuspendLayout()
        Me.SuspendLayout()
        '
        'zgControl
        '
        Me.zgControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.zgControl.Location = New System.Drawing.Point(12, 27)
        Me.zgControl.Name = "zgControl"
        Me.zgControl.ScrollGrace = 0R
        Me.zgControl.ScrollMaxX = 0R
        Me.zgControl.ScrollMaxY = 0R
        Me.zgControl.ScrollMaxY2 = 0R
        Me.zgControl.ScrollMinX = 0R
        Me.zgControl.ScrollMinY = 0R
        Me.zgControl.ScrollMinY2 = 0R
        Me.zgControl.Size = New System.Drawing.Size(766, 402)
        Me.zgControl.TabIndex = 0
        '
        'msChartFrom
        '
        Me.msChartFrom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.SettingsToolStripMenuItem, Me.ScaleToolStripMenuItem})
        Me.msChartFrom.Location = New System.Drawing.Point(0, 0)
        Me.msChartFrom.Name = "msChartFrom"
        Me.msChartFrom.Size = New System.Drawing.Size(790, 24)
        Me.msChartFrom.TabIndex = 1
        Me.msChartFrom.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.SaveChartAsXMLToolStripMenuItem, Me.OpenXMLChartToolStripMenuItem, Me.PrintToolStripMenuItem, Me.PageSetupToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.OpenToolStripMenuItem.Text = "Open DT0 File"
        '
        'SaveChartAsXMLToolStripMenuItem
        '
        Me.SaveChartAsXMLToolStripMenuItem.Name = "SaveChartAsXMLToolStripMenuItem"
        Me.SaveChartAsXMLToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.SaveChartAsXMLToolStripMenuItem.Text = "Save Chart as XML"
        '
        'OpenXMLChartToolStripMenuItem
        '
        Me.OpenXMLChartToolStripMenuItem.Name = "OpenXMLChartToolStripMenuItem"
        Me.OpenXMLChartToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.OpenXMLChartToolStripMenuItem.Text = "Open XML Chart"
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.PrintToolStripMenuItem.Text = "Print"
        '
        'PageSetupToolStripMenuItem
        '
        Me.PageSetupToolStripMenuItem.Name = "PageSetupToolStripMenuItem"
        Me.PageSetupToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.PageSetupToolStripMenuItem.Text = "Page Setup"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.SettingsToolStripMenuItem.Text = "Settings"
        '
        'ScaleToolStripMenuItem
        '
        Me.ScaleToolStripMenuItem.Name = "ScaleToolStripMenuItem"
        Me.ScaleToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.ScaleToolStripMenuItem.Text = "Scale"
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.Location = New System.Drawing.Point(220, 444)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(350, 20)
        Me.lblMessage.TabIndex = 2
        Me.lblMessage.Text = "lblMessage"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SaveXMLDialog
        '
        Me.SaveXMLDialog.DefaultExt = "XML"
        Me.SaveXMLDialog.Filter = "XML Files|*.XML|Text Files|*.TXT|All Files|*.*"
        '
        'OpenXMLDialog
        '
        Me.OpenXMLDialog.Filter = "XML Files|*.XML|Text Files|*.TXT|All Files|*.*"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 430)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(267, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "* To enter a comment double-click a point on the graph"
        '
        'frmChart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(790, 470)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.zgControl)
        Me.Controls.Add(Me.msChartFrom)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.msChartFrom
        Me.Name = "frmChart"
        Me.Text = "dt Chart"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.msChartFrom.ResumeLayout(False)
        Me.msChartFrom.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents zgControl As ZedGraph.ZedGraphControl
    Friend WithEvents msChartFrom As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveChartAsXMLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenXMLChartToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveXMLDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenXMLDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PageSetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScaleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
