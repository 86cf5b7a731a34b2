' Hosts an ActiveReports Viewer and drives it from menu items: opening and saving .rdf report
' documents, printing, page and printer setup, showing or hiding the viewer's toolbar, contents
' tree and ruler, and a save-as dialog. Every handler works on the shared Viewer1.Document, so a
' document loaded through Open is what later save, print and setup calls act on. Each time the
' form is invalidated, the viewer's toolbar buttons are given Chinese tooltips and captions.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

Public Class 打印报表

    Private Sub 打开OToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 打开OToolStripMenuItem.Click
        OpenFileDialog1.Filter = "ActiveReports Report File(*.rdf)|*.rdf"
        If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        ' In Visual Basic a string compared with Nothing matches an empty string, so a blank file
        ' name also exits before Load.
        If OpenFileDialog1.FileName = Nothing Then Exit Sub
        Viewer1.Document.Load(OpenFileDialog1.FileName)
    End Sub

    Private Sub 保存SToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 保存SToolStripMenuItem.Click
        Dim dlg As New SaveFileDialog
        dlg.Title = "Save Report Document"
        dlg.Filter = "Report Document Files (*.rdf)|*.rdf"
        dlg.DefaultExt = "rdf"
        dlg.AddExtension = True
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' Saving goes ahead only if the file is new or the user answers Yes, and closing the
            ' prompt counts as not Yes.
            If System.IO.File.Exists(dlg.FileName) Then
                If MessageBox.Show(Me, "Overwrite Existing File?", "Overwrite", MessageBoxButtons.YesNo) <> Windows.Forms.DialogResult.Yes Then
                    Return
                End If
            End If

            Viewer1.Document.Save(dlg.FileName)
        End If
    End Sub

    Private Sub 打印设置ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 打印设置ToolStripMenuItem.Click
        If Viewer1.Document Is Nothing Then Exit Sub
        ' The print dialog edits the document's own Printer object, so the choices made here apply
        ' to the later Print call.
        PrintDialog1.Document = Viewer1.Document.Printer
        PrintDialog1.ShowDialog(Me)
    End Sub

    Private Sub 退出EToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 退出EToolStripMenuItem.Click
        Close()
    End Sub

    Private Sub 打印ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 打印ToolStripMenuItem.Click
        ' A document with no pages is not printed, and the menu item then does nothing.
        If Viewer1.Document.Pages.Count <= 0 Then Exit Sub
        Viewer1.Document.Print()
    End Sub

    Private Sub 工具栏TToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 工具栏TToolStripMenuItem.Click
        工具栏TToolStripMenuItem.Checked = Not 工具栏TToolStripMenuItem.Checked
        Viewer1.Toolbar.Visible = Not Viewer1.Toolbar.Visible
    End Sub

    Private Sub 目录树ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 目录树ToolStripMenuItem.Click
        目录树ToolStripMenuItem.Checked = Not 目录树ToolStripMenuItem.Checked
        Viewer1.TableOfContents.Visible = Not Viewer1.TableOfContents.Visible
    End Sub

    Private Sub 标尺ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 标尺ToolStripMenuItem.Click
        标尺ToolStripMenuItem.Checked = Not 标尺ToolStripMenuItem.Checked
        Viewer1.ReportViewer.RulerVisible = Not Viewer1.ReportViewer.RulerVisible
    End Sub

    Private Sub 另存为RToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 另存为RToolStripMenuItem.Click
        ' The current document goes to the save-as dialog, which is disposed once its modal
        ' session ends.
        Dim dia As New 报表另存为(Viewer1.Document)
        dia.ShowDialog(Me)
        dia.Dispose()
    End Sub

    Private Sub 页面设置VToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 页面设置VToolStripMenuItem.Click
        If Viewer1.Document Is Nothing Then Exit Sub
        PageSetupDialog1.PageSettings = Viewer1.Document.Printer.DefaultPageSettings
        PageSetupDialog1.ShowDialog(Me)
        ' The dialog's settings are written back to the printer, and Refresh redraws the viewer
        ' with them.
        Viewer1.Document.Printer.DefaultPageSettings = PageSetupDialog1.PageSettings
        Viewer1.Refresh()
    End Sub

    ''' <summary>
    ''' This runs on every invalidation, so the labels are reapplied whenever the form repaints.
    ''' </summary>
    Private Sub 打印报表_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles Me.Invalidated
        With Viewer1
            ' Tools are addressed by position in Viewer1.Toolbar.Tools, so these labels depend on
            ' the toolbar's button order, and an index past the end would throw.
            .Toolbar.Tools(0).ToolTip = "各页目录"
            .Toolbar.Tools(2).Caption = "打印..."
            .Toolbar.Tools(2).ToolTip = "打印报表"
            .Toolbar.Tools(4).ToolTip = "拷贝"
            .Toolbar.Tools(6).ToolTip = "查找"
            .Toolbar.Tools(8).ToolTip = "单页显示"
            .Toolbar.Tools(9).ToolTip = "多页显示"
            .Toolbar.Tools(12).ToolTip = "缩小"
            .Toolbar.Tools(13).ToolTip = "放大"
            .Toolbar.Tools(16).ToolTip = "上一页"
            .Toolbar.Tools(17).ToolTip = "下一页"
            .Toolbar.Tools(20).ToolTip = "后退"
            .Toolbar.Tools(20).Caption = "后退"
            .Toolbar.Tools(21).ToolTip = "前进"
            .Toolbar.Tools(21).Caption = "前进"
            .Toolbar.Tools(23).Caption = "批注"
        End With
    End Sub
End Class
