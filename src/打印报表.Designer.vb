<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 打印报表
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Viewer1 = New DataDynamics.ActiveReports.Viewer.Viewer()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.文件FToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.打开OToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.保存SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.另存为RToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.打印设置ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.页面设置VToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.打印ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.退出EToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.视图IToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.工具栏TToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.标尺ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.目录树ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Viewer1
        '
        Me.Viewer1.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.Viewer1.BackColor = System.Drawing.SystemColors.Control
        Me.Viewer1.ColorTheme = DataDynamics.ActiveReports.Toolbar.ColorTheme.System
        Me.Viewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Viewer1.Document = New DataDynamics.ActiveReports.Document.Document("ARNet Document")
        Me.Viewer1.Location = New System.Drawing.Point(0, 24)
        Me.Viewer1.Name = "Viewer1"
        Me.Viewer1.ReportViewer.CurrentPage = 0
        Me.Viewer1.ReportViewer.DisplayUnits = DataDynamics.ActiveReports.Viewer.DisplayUnits.Centimeters
        Me.Viewer1.ReportViewer.MultiplePageCols = 1
        Me.Viewer1.ReportViewer.MultiplePageRows = 1
        Me.Viewer1.ReportViewer.RepositionPage = True
        Me.Viewer1.ReportViewer.TargetView = DataDynamics.ActiveReports.Viewer.TargetView.Thumbnails
        Me.Viewer1.ReportViewer.ViewType = DataDynamics.ActiveReports.Viewer.ViewType.Normal
        Me.Viewer1.Size = New System.Drawing.Size(1030, 731)
        Me.Viewer1.TabIndex = 0
        Me.Viewer1.TableOfContents.Text = "报表选择"
        Me.Viewer1.TableOfContents.Width = 200
        Me.Viewer1.TabTitleLength = 35
        Me.Viewer1.Toolbar.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.文件FToolStripMenuItem, Me.视图IToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MenuStrip1.Size = New System.Drawing.Size(1030, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '文件FToolStripMenuItem
        '
        Me.文件FToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.打开OToolStripMenuItem, Me.保存SToolStripMenuItem, Me.另存为RToolStripMenuItem, Me.ToolStripSeparator1, Me.打印设置ToolStripMenuItem, Me.页面设置VToolStripMenuItem, Me.打印ToolStripMenuItem, Me.ToolStripSeparator2, Me.退出EToolStripMenuItem})
        Me.文件FToolStripMenuItem.Name = "文件FToolStripMenuItem"
        Me.文件FToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.文件FToolStripMenuItem.Text = "文件(&F)"
        '
        '打开OToolStripMenuItem
        '
        Me.打开OToolStripMenuItem.Name = "打开OToolStripMenuItem"
        Me.打开OToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.打开OToolStripMenuItem.Text = "打开(&O)"
        '
        '保存SToolStripMenuItem
        '
        Me.保存SToolStripMenuItem.Name = "保存SToolStripMenuItem"
        Me.保存SToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.保存SToolStripMenuItem.Text = "保存(&S)"
        '
        '另存为RToolStripMenuItem
        '
        Me.另存为RToolStripMenuItem.Name = "另存为RToolStripMenuItem"
        Me.另存为RToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.另存为RToolStripMenuItem.Text = "另存为(&X)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(149, 6)
        '
        '打印设置ToolStripMenuItem
        '
        Me.打印设置ToolStripMenuItem.Name = "打印设置ToolStripMenuItem"
        Me.打印设置ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.打印设置ToolStripMenuItem.Text = "打印设置(&P)"
        '
        '页面设置VToolStripMenuItem
        '
        Me.页面设置VToolStripMenuItem.Name = "页面设置VToolStripMenuItem"
        Me.页面设置VToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.页面设置VToolStripMenuItem.Text = "页面设置(&V)"
        Me.页面设置VToolStripMenuItem.Visible = False
        '
        '打印ToolStripMenuItem
        '
        Me.打印ToolStripMenuItem.Name = "打印ToolStripMenuItem"
        Me.打印ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.打印ToolStripMenuItem.Text = "打印(&I)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(149, 6)
        '
        '退出EToolStripMenuItem
        '
        Me.退出EToolStripMenuItem.Name = "退出EToolStripMenuItem"
        Me.退出EToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.退出EToolStripMenuItem.Text = "退出(&E)"
        '
        '视图IToolStripMenuItem
        '
        Me.视图IToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.工具栏TToolStripMenuItem, Me.标尺ToolStripMenuItem, Me.目录树ToolStripMenuItem})
        Me.视图IToolStripMenuItem.Name = "视图IToolStripMenuItem"
        Me.视图IToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.视图IToolStripMenuItem.Text = "视图(&V)"
        '
        '工具栏TToolStripMenuItem
        '
        Me.工具栏TToolStripMenuItem.Checked = True
        Me.工具栏TToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.工具栏TToolStripMenuItem.Name = "工具栏TToolStripMenuItem"
        Me.工具栏TToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.工具栏TToolStripMenuItem.Text = "工具栏(&T)"
        '
        '标尺ToolStripMenuItem
        '
        Me.标尺ToolStripMenuItem.Checked = True
        Me.标尺ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.标尺ToolStripMenuItem.Name = "标尺ToolStripMenuItem"
        Me.标尺ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.标尺ToolStripMenuItem.Text = "标尺(&R)"
        '
        '目录树ToolStripMenuItem
        '
        Me.目录树ToolStripMenuItem.Name = "目录树ToolStripMenuItem"
        Me.目录树ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.目录树ToolStripMenuItem.Text = "目录树(&W)"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        '打印报表
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1030, 755)
        Me.Controls.Add(Me.Viewer1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "打印报表"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "打印报表"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Viewer1 As DataDynamics.ActiveReports.Viewer.Viewer
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents 文件FToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 打开OToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 保存SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 另存为RToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 打印设置ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 打印ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 退出EToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 视图IToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 工具栏TToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 标尺ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 目录树ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents 页面设置VToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
End Class
