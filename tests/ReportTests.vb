Imports DataDynamics.ActiveReports.Document

''' <summary>
''' 打印报表, through the report viewer form itself, on a two-page .rdf that the test makes.
''' </summary>
Public Class ReportTests

    ''' <summary>
    ''' Form feed (ChrW(12)) splits the text into pages: the first page holds two lines and the
    ''' second one. The angle brackets let the HTML export show its escaping, as &amp;lt; and
    ''' &amp;gt;.
    ''' </summary>
    Private Const TwoPages As String = "第一页 <一>" & vbLf & "line 2" & vbLf & ChrW(12) & "第二页" & vbLf

    ''' <summary>
    ''' NewFolder moves AppPath to a fresh folder before two.rdf is written into it. With loaded
    ''' True, the file goes straight into the viewer's document, without the Open menu.
    ''' </summary>
    Private Function Open(ByVal loaded As Boolean) As 打印报表
        File.WriteAllText(NewFolder() & "two.rdf", TwoPages)
        Dim f As New 打印报表
        f.Show()
        If loaded Then f.Viewer1.Document.Load(AppPath & "two.rdf")
        Return f
    End Function

    <Fact>
    Public Sub OpenLoadsTheFileAndShowsItsFirstPage()
        Using f = Open(False)
            ' The viewer starts on page 1, so the later check for page 0 shows that opening a file
            ' went back to the first page.
            f.Viewer1.ReportViewer.CurrentPage = 1
            Answering(Sub() f.打开OToolStripMenuItem.PerformClick(), Pick(AppPath & "two.rdf"))
            Assert.Equal(2, f.Viewer1.Document.Pages.Count)
            Assert.Equal({"第一页 <一>", "line 2"}, f.Viewer1.Document.Pages(0).Lines)
            Assert.Equal({"第二页"}, f.Viewer1.Document.Pages(1).Lines)
            Assert.Equal(0, f.Viewer1.ReportViewer.CurrentPage)
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesTheDocumentAndAsksBeforeOverwriting()
        Using f = Open(True)
            Dim saved As String = AppPath & "saved.rdf"
            ' Saving to a path that does not exist yet opens only the file dialog, with no
            ' overwrite question.
            Assert.Single(Answering(Sub() f.保存SToolStripMenuItem.PerformClick(), Pick(saved)))
            Assert.Equal(TwoPages, File.ReadAllText(saved))
            File.WriteAllText(saved, "other")
            ' Answers follow the order the windows appear: the file dialog, then the MessageBox.
            ' Answering No must leave the earlier content "other" in place.
            Dim seen = Answering(Sub() f.保存SToolStripMenuItem.PerformClick(), Pick(saved), Reply(DialogResult.No))
            Assert.Equal("Overwrite Existing File?", Said(seen.Last))
            Assert.Equal("other", File.ReadAllText(saved))
            Answering(Sub() f.保存SToolStripMenuItem.PerformClick(), Pick(saved), Reply(DialogResult.Yes))
            Assert.Equal(TwoPages, File.ReadAllText(saved))
        End Using
    End Sub

    <Fact>
    Public Sub SaveAsExportsHtmlOrText()
        Using f = Open(True)
            Dim stayed As Boolean
            ' seen(0) is the 报表另存为 dialog and seen(1) is the MessageBox from its first Button2
            ' click, answered OK. The later clicks lead to the file dialog, which Pick answers
            ' with out.html. While the dialog's own answer is still running, Answering does not
            ' answer it a second time.
            Dim seen = Answering(Sub() f.另存为RToolStripMenuItem.PerformClick(),
                                 Sub(d As 报表另存为)
                                     d.Button2.PerformClick()
                                     stayed = d.Visible
                                     d.Button1.PerformClick()
                                     d.Button2.PerformClick()
                                 End Sub, Reply(DialogResult.OK), Pick(AppPath & "out.html"))
            Assert.Equal("请选择!", Said(seen(1)))
            Assert.True(stayed)
            ' After a successful export the dialog closes itself.
            Assert.False(seen(0).Visible)
            Dim html As String = File.ReadAllText(AppPath & "out.html")
            Assert.Contains("<pre>第一页 &lt;一&gt;" & vbLf & "line 2</pre>", html)
            Assert.Contains("<pre>第二页</pre>", html)
            ' Here the path goes straight into TextBox1 and no file dialog opens. The text export
            ' must equal the source file byte for byte.
            Answering(Sub() f.另存为RToolStripMenuItem.PerformClick(),
                      Sub(d As 报表另存为)
                          d.RadioButton2.Checked = True
                          d.TextBox1.Text = AppPath & "out.txt"
                          d.Button2.PerformClick()
                      End Sub)
            Assert.Equal(TwoPages, File.ReadAllText(AppPath & "out.txt"))
        End Using
    End Sub

    <Fact>
    Public Sub PrintSettingsShowsThePrintDialogOnTheDocumentsPrinter()
        Using f = Open(True)
            ' Only the print dialog appears, and it is cancelled.
            Assert.Single(Answering(Sub() f.打印设置ToolStripMenuItem.PerformClick(), Reply(DialogResult.Cancel)))
            Assert.Same(f.Viewer1.Document.Printer, f.PrintDialog1.Document)
        End Using
    End Sub

    <Fact>
    Public Sub PrintPrintsEveryPageAndAnEmptyDocumentNothing()
        Using f = Open(False)
            Dim printed As Integer = 0
            Dim printer As Drawing.Printing.PrintDocument = f.Viewer1.Document.Printer
            ' Printing to a file through StandardPrintController shows no status window and needs
            ' no real output, so PrintPage can count the pages.
            printer.PrinterSettings.PrintToFile = True
            printer.PrinterSettings.PrintFileName = AppPath & "out.ps"
            printer.PrintController = New Drawing.Printing.StandardPrintController
            AddHandler printer.PrintPage, Sub() printed += 1
            ' printed is never reset, so the empty pass must add 0 for the loaded pass to reach
            ' exactly 2.
            For Each loaded As Boolean In {False, True}
                If loaded Then f.Viewer1.Document.Load(AppPath & "two.rdf")
                f.打印ToolStripMenuItem.PerformClick()
                Assert.Equal(If(loaded, 2, 0), printed)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ViewMenuFlipsCheckMarksAndParts()
        Using f = Open(True)
            f.工具栏TToolStripMenuItem.PerformClick()
            f.标尺ToolStripMenuItem.PerformClick()
            f.目录树ToolStripMenuItem.PerformClick()
            ' Each pair is a menu check mark and the viewer part it drives. After one click the
            ' toolbar and ruler are off and the table of contents is on.
            Assert.Equal({False, False, False, False, True, True}, {f.工具栏TToolStripMenuItem.Checked, f.Viewer1.Toolbar.Visible, f.标尺ToolStripMenuItem.Checked, f.Viewer1.ReportViewer.RulerVisible, f.目录树ToolStripMenuItem.Checked, f.Viewer1.TableOfContents.Visible})
            f.工具栏TToolStripMenuItem.PerformClick()
            Assert.Equal({True, True}, {f.工具栏TToolStripMenuItem.Checked, f.Viewer1.Toolbar.Visible})
        End Using
    End Sub

    <Fact>
    Public Sub ExitClosesTheWindow()
        Using f = Open(False)
            f.退出EToolStripMenuItem.PerformClick()
            Assert.True(f.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub RepaintPutsTheChineseTipsOnTheTools()
        Using f = Open(False)
            f.Invalidate()
            ' The tips are read right after Invalidate, from tools at indexes 0, 2, 16, 17 and 21.
            ' Tool 2 is checked for both its tip and its caption.
            Assert.Equal({"各页目录", "打印报表", "打印...", "上一页", "下一页", "前进"}, {f.Viewer1.Toolbar.Tools(0).ToolTip, f.Viewer1.Toolbar.Tools(2).ToolTip, f.Viewer1.Toolbar.Tools(2).Caption, f.Viewer1.Toolbar.Tools(16).ToolTip, f.Viewer1.Toolbar.Tools(17).ToolTip, f.Viewer1.Toolbar.Tools(21).Caption})
        End Using
    End Sub

End Class
