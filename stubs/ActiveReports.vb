' A plain stand-in for the ActiveReports report engine and viewer (DataDynamics.ActiveReports), which
' no package registry here serves; it is not that product and renders no real reports. A page is
' lines of text, a document file (.rdf) is UTF-8 text with a form feed between pages, and the viewer
' paints the current page's lines. It holds only the members that 打印报表 and 报表另存为 use.

Namespace Global.DataDynamics.ActiveReports.Document

    ''' <summary>
    ''' One page of a document: its lines of text.
    ''' </summary>
    Public Class Page
        Public ReadOnly Lines As New List(Of String)
    End Class

    Public Class Document
        Public ReadOnly Pages As New List(Of Page)
        ''' <summary>
        ''' Prints the pages; its settings are the document's own.
        ''' </summary>
        Public ReadOnly Printer As New System.Drawing.Printing.PrintDocument
        Friend Event Loaded As EventHandler
        Private printing As Integer

        Public Sub New(ByVal name As String)
            Printer.DocumentName = name
            AddHandler Printer.BeginPrint, Sub() printing = 0
            AddHandler Printer.PrintPage, AddressOf PrintPage
        End Sub

        Public Sub Load(ByVal file As String)
            Pages.Clear()
            Dim text As String = IO.File.ReadAllText(file, System.Text.Encoding.UTF8)
            If text <> "" Then
                For Each part As String In text.Replace(vbCr, "").Split(ControlChars.FormFeed)
                    Dim p As New Page
                    p.Lines.AddRange(part.Split(ControlChars.Lf))
                    If p.Lines(p.Lines.Count - 1) = "" Then p.Lines.RemoveAt(p.Lines.Count - 1)
                    Pages.Add(p)
                Next
            End If
            RaiseEvent Loaded(Me, EventArgs.Empty)
        End Sub

        Public Sub Save(ByVal file As String)
            IO.File.WriteAllText(file, String.Join(ControlChars.FormFeed, Pages.Select(Function(p) String.Concat(p.Lines.Select(Function(l) l & ControlChars.Lf)))), New System.Text.UTF8Encoding(False))
        End Sub

        Public Sub Print()
            Printer.Print()
        End Sub

        Private Sub PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            Dim y As Single = e.MarginBounds.Top
            For Each l As String In Pages(printing).Lines
                e.Graphics.DrawString(l, SystemFonts.DefaultFont, Brushes.Black, e.MarginBounds.Left, y)
                y += SystemFonts.DefaultFont.GetHeight(e.Graphics)
            Next
            printing += 1
            e.HasMorePages = printing < Pages.Count
        End Sub
    End Class

End Namespace

Namespace Global.DataDynamics.ActiveReports

    Public Class Toolbar
        Inherits ToolStrip

        Public Enum ColorTheme
            System
        End Enum

        ''' <summary>
        ''' The 24 tools; an empty caption stands for a separator.
        ''' </summary>
        Public ReadOnly Tools As New List(Of Tool)

        Public Sub New()
            MyBase.New()
            For Each caption As String In {"Contents", "", "Print", "", "Copy", "", "Find", "", "Single Page", "Multiple Pages", "", "", "Zoom Out", "Zoom In", "", "", "Previous Page", "Next Page", "", "", "Back", "Forward", "", "Annotations"}
                Dim item As ToolStripItem = If(caption = "", New ToolStripSeparator, New ToolStripButton(caption))
                Items.Add(item)
                Tools.Add(New Tool(item))
            Next
        End Sub
    End Class

    Public Class Tool
        Private ReadOnly item As ToolStripItem

        Friend Sub New(ByVal item As ToolStripItem)
            Me.item = item
        End Sub

        Public Property Caption As String
            Get
                Return item.Text
            End Get
            Set(ByVal value As String)
                item.Text = value
            End Set
        End Property

        Public Property ToolTip As String
            Get
                Return item.ToolTipText
            End Get
            Set(ByVal value As String)
                item.ToolTipText = value
            End Set
        End Property
    End Class

End Namespace

Namespace Global.DataDynamics.ActiveReports.Viewer

    Public Enum DisplayUnits
        Centimeters
    End Enum

    Public Enum TargetView
        Thumbnails
    End Enum

    Public Enum ViewType
        Normal
    End Enum

    Public Class Viewer
        Inherits UserControl

        Public ReadOnly Property Toolbar As New Global.DataDynamics.ActiveReports.Toolbar
        Public ReadOnly Property TableOfContents As New TreeView With {.Dock = DockStyle.Left, .Visible = False}
        Public ReadOnly Property ReportViewer As New PageView With {.Dock = DockStyle.Fill}
        Public Property TabTitleLength As Integer
        Public Property ColorTheme As Global.DataDynamics.ActiveReports.Toolbar.ColorTheme
        Private _document As Global.DataDynamics.ActiveReports.Document.Document

        Public Sub New()
            Controls.Add(ReportViewer)
            Controls.Add(TableOfContents)
            Controls.Add(Toolbar)
            AddHandler Toolbar.ItemClicked, AddressOf Toolbar_ItemClicked
            AddHandler TableOfContents.AfterSelect, Sub(s, e) ReportViewer.CurrentPage = e.Node.Index
        End Sub

        Public Property Document As Global.DataDynamics.ActiveReports.Document.Document
            Get
                Return _document
            End Get
            Set(ByVal value As Global.DataDynamics.ActiveReports.Document.Document)
                If _document IsNot Nothing Then RemoveHandler _document.Loaded, AddressOf ShowDocument
                _document = value
                AddHandler _document.Loaded, AddressOf ShowDocument
                ShowDocument(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>
        ''' Shows the document's first page and lists its pages in the table of contents.
        ''' </summary>
        Private Sub ShowDocument(ByVal sender As Object, ByVal e As EventArgs)
            ReportViewer.Document = _document
            ReportViewer.CurrentPage = 0
            TableOfContents.Nodes.Clear()
            For i As Integer = 1 To _document.Pages.Count
                TableOfContents.Nodes.Add("Page " & i)
            Next
        End Sub

        ''' <summary>
        ''' Print, Previous Page and Next Page work; the other tools do nothing.
        ''' </summary>
        Private Sub Toolbar_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs)
            Select Case Toolbar.Items.IndexOf(e.ClickedItem)
                Case 2
                    If _document.Pages.Count > 0 Then _document.Print()
                Case 16
                    ReportViewer.CurrentPage = Math.Max(ReportViewer.CurrentPage - 1, 0)
                Case 17
                    ReportViewer.CurrentPage = Math.Max(Math.Min(ReportViewer.CurrentPage + 1, _document.Pages.Count - 1), 0)
            End Select
        End Sub
    End Class

    ''' <summary>
    ''' The page area: a ruler in centimetres, then the current page's lines on a white page.
    ''' </summary>
    Public Class PageView
        Inherits Control

        Friend Document As Global.DataDynamics.ActiveReports.Document.Document
        Private _currentPage As Integer
        Private _rulerVisible As Boolean = True
        Public Property DisplayUnits As DisplayUnits
        Public Property MultiplePageCols As Integer
        Public Property MultiplePageRows As Integer
        Public Property RepositionPage As Boolean
        Public Property TargetView As TargetView
        Public Property ViewType As ViewType

        Public Sub New()
            DoubleBuffered = True
            BackColor = SystemColors.ControlDark
        End Sub

        Public Property CurrentPage As Integer
            Get
                Return _currentPage
            End Get
            Set(ByVal value As Integer)
                _currentPage = value
                Invalidate()
            End Set
        End Property

        Public Property RulerVisible As Boolean
            Get
                Return _rulerVisible
            End Get
            Set(ByVal value As Boolean)
                _rulerVisible = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim top As Single = 10
            If RulerVisible Then
                e.Graphics.FillRectangle(SystemBrushes.Control, 0, 0, Width, 20)
                Dim cm As Single = e.Graphics.DpiX / 2.54F
                For i As Integer = 0 To CInt(Width / cm)
                    e.Graphics.DrawLine(SystemPens.ControlText, i * cm, 20 - If(i Mod 5 = 0, 10, 5), i * cm, 20)
                Next
                top = 30
            End If
            If Document Is Nothing OrElse CurrentPage >= Document.Pages.Count Then Return
            e.Graphics.FillRectangle(Brushes.White, 10, top, Width - 20, Height - top - 10)
            For Each l As String In Document.Pages(CurrentPage).Lines
                top += Font.GetHeight(e.Graphics)
                e.Graphics.DrawString(l, Font, Brushes.Black, 30, top)
            Next
        End Sub
    End Class

End Namespace

Namespace Global.DataDynamics.ActiveReports.Export.Html

    Public Class HtmlExport
        ''' <summary>
        ''' Writes each page's lines, escaped, in a block of its own.
        ''' </summary>
        Public Sub Export(ByVal document As Global.DataDynamics.ActiveReports.Document.Document, ByVal file As String)
            Dim html As New System.Text.StringBuilder("<html><head><meta charset=""utf-8""></head><body>" & vbLf)
            For Each p As Global.DataDynamics.ActiveReports.Document.Page In document.Pages
                html.Append("<pre>" & String.Join(vbLf, p.Lines.Select(Function(l) l.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;"))) & "</pre>" & vbLf)
            Next
            IO.File.WriteAllText(file, html.ToString & "</body></html>" & vbLf, New System.Text.UTF8Encoding(False))
        End Sub
    End Class

End Namespace

Namespace Global.DataDynamics.ActiveReports.Export.Text

    Public Class TextExport
        ''' <summary>
        ''' Writes the lines with a form feed between pages, as the document file holds them.
        ''' </summary>
        Public Sub Export(ByVal document As Global.DataDynamics.ActiveReports.Document.Document, ByVal file As String)
            document.Save(file)
        End Sub
    End Class

End Namespace
