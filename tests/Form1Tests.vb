''' <summary>
''' The main window, through Form1 as the program joins it, on a SQLite file and a Config.ini that
''' the test makes.
''' </summary>
Public Class Form1Tests

    ''' <summary>
    ''' Form1, shown on a Config.ini whose one entry, Access2003, names a SQLite file holding News, Notes
    ''' and Goods, connected and with table chosen.
    ''' </summary>
    Friend Shared Function Opened(ByVal table As String) As Form1
        NewFolder()
        Dim db As String = MakeDb("news.db", "CREATE TABLE News(ID INTEGER, Title VARCHAR(50), Body TEXT, CreatedDate DATETIME, Hits INTEGER);" &
            "CREATE TABLE Notes(Body TEXT, ID INTEGER);" &
            "CREATE TABLE Goods(ID INTEGER, NameStr NVARCHAR(20), CreatedDate DATETIME, ShipDate DATE, Price MONEY, Weight REAL, Photo BLOB, State INT, Recommend INT, Sex INT, ClickNum INT)")
        ' CT1=2 with a Jet string whose Data Source is the SQLite file; the OleDbConnection in
        ' stubs opens that file, since the string has no Initial Catalog.
        WriteIni("[ConnConfig]", "CountNum=1", "CN1=news", "CT1=2", "CStr1=Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & db & ";Persist Security Info=True;Jet OLEDB:Database Password=;user id=;")
        Dim f As New Form1
        f.Show()
        f.ComboBox1.SelectedIndex = 0
        Answering(Sub() f.Button1.PerformClick())
        ' Choosing a table fills DataGridView1 with its fields, one row per column.
        If table IsNot Nothing Then f.ListBox1.SelectedItem = table
        Return f
    End Function

    ''' <summary>
    ''' Ticks the fields, chooses the generator and the Edit code by their places in the lists, and
    ''' clicks 生成代码; returns the code, its lines ended by vbLf.
    ''' </summary>
    Friend Shared Function Generate(ByVal f As Form1, ByVal generator As Integer, ByVal edit As Integer, ByVal ParamArray fields As String()) As String
        For Each row As DataGridViewRow In f.DataGridView1.Rows
            ' Every row is set, so fields left out are unticked and earlier ticks never carry over
            ' to the next call.
            row.Cells("选择").Value = fields.Contains(row.Cells("名称").Value)
        Next
        f.ComboBox2.SelectedIndex = generator
        ' edit counts from 1 while ComboBox3 counts from 0, so edit 2 picks index 1.
        f.ComboBox3.SelectedIndex = edit - 1
        ' Generating must raise no message.
        Assert.Empty(Answering(Sub() f.Button2.PerformClick()))
        ' CRs are removed so the tests can match lines ended by vbLf alone.
        Return f.RichTextBox1.Text.Replace(vbCr, "")
    End Function

    Private Function Column(ByVal f As Form1, ByVal name As String) As Object()
        Return f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(name).Value).ToArray
    End Function

    <Fact>
    Public Sub ConnectListsTheTables()
        Using f = Opened(Nothing)
            ' Tables come in name order, with SQLite's own tables left out.
            Assert.Equal({"Goods", "News", "Notes"}, f.ListBox1.Items.Cast(Of String).ToArray)
            Assert.Equal({"news"}, f.ComboBox1.Items.Cast(Of String).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectAsksForAnEntryAndShowsAnError()
        NewFolder()
        ' The entry names a file that does not exist.
        WriteIni("[ConnConfig]", "CountNum=1", "CN1=gone", "CT1=2", "CStr1=Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & AppPath & "gone.mdb;")
        Using f As New Form1
            f.Show()
            ' Before an entry is chosen, connecting only asks for one.
            Assert.Equal("请选择!", Said(Answering(Sub() f.Button1.PerformClick(), Reply(DialogResult.OK)).Single))
            f.ComboBox1.SelectedIndex = 0
            Dim seen = Answering(Sub() f.Button1.PerformClick(), Reply(DialogResult.OK))
            ' The failure is shown as some other message; the file must not be created and no
            ' tables listed.
            Assert.NotEqual("请选择!", Said(seen.Single))
            Assert.False(File.Exists(AppPath & "gone.mdb"))
            Assert.Empty(f.ListBox1.Items)
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingATableFillsTheGridWithItsFields()
        Using f = Opened("News")
            Assert.Equal({"ID", "Title", "Body", "CreatedDate", "Hits"}, Column(f, "名称"))
            ' Types show by OleDbType name. TEXT has no size, so it reads as VarWChar of length 0,
            ' while VARCHAR(50) gives 50.
            Assert.Equal({"Integer", "VarWChar", "VarWChar", "Date", "Integer"}, Column(f, "数据类型"))
            Assert.Equal({0, 50, 0, 0, 0}, Column(f, "长度"))
            Assert.Equal({False, False, False, False, False}, Column(f, "选择"))
            Assert.Equal({"", "", "", "", ""}, Column(f, "功能说明"))
            f.ListBox1.SelectedItem = "Goods"
            ' MONEY reads as Decimal, REAL as Double, BLOB as VarWChar, and DATE, like DATETIME,
            ' as Date.
            Assert.Equal({"Integer", "VarWChar", "Date", "Date", "Decimal", "Double", "VarWChar", "Integer", "Integer", "Integer", "Integer"}, Column(f, "数据类型"))
            Assert.Equal(20, Column(f, "长度")(1))
        End Using
    End Sub

    <Fact>
    Public Sub GenerateWritesTheCodeForTheTickedFieldsAndAsksForATable()
        Using f = Opened(Nothing)
            Assert.Equal("请选择!", Said(Answering(Sub() f.Button2.PerformClick(), Reply(DialogResult.OK)).Single))
            f.ListBox1.SelectedItem = "News"
            ' Row 2 is Body, and its note is placed after the comment mark on Body's parameter
            ' line.
            f.DataGridView1.Rows(2).Cells("功能说明").Value = "正文"
            Dim code As String = Generate(f, 4, 1, "Title", "Body")
            Assert.Contains("SqlCommand.CommandText =""Insert Into News(Title,Body) VALUES (?,?)""", code)
            Assert.Contains("SqlCommand.Parameters.AddWithValue(""@Body"", GetRequest(""Body""))            '正文", code)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectionManagerAndReportViewerOpen()
        Using f = Opened(Nothing)
            ' The handlers answer in turn. First comes the connection manager, where a Jet entry
            ' named second is saved and the window closed, then the save message.
            Dim seen = Answering(Sub() f.Button3.PerformClick(),
                                 Sub(c As ConnMain)
                                     c.RadioButton3.Checked = True
                                     TypeInto(c.TextBox5, "second")
                                     c.Button2.PerformClick()
                                     c.Button5.PerformClick()
                                 End Sub, Reply(DialogResult.OK))
            Assert.IsType(Of ConnMain)(seen(0))
            ' Once the manager closes, ComboBox1 is refilled and lists both names.
            Assert.Equal({"news", "second"}, f.ComboBox1.Items.Cast(Of String).ToArray)
            f.Button4.PerformClick()
            ' The report window opens as a form owned by Form1 and stays open after the click
            ' returns.
            Dim viewer As Form = f.OwnedForms.Single
            Assert.IsType(Of 打印报表)(viewer)
            Assert.True(viewer.Visible)
            viewer.Close()
        End Using
    End Sub

End Class
