''' <summary>
''' 连接管理, through ConnMain itself, on a Config.ini in a folder of the test's own.
''' </summary>
Public Class ConnMainTests

    ''' <summary>
    ''' The SQL Server form with a login. RebuildsTheConnectionStringForEachType expects exactly
    ''' this after typing srv, db1, sa and pw. That fixes the order Provider, Data Source, User ID,
    ''' Password, Initial Catalog.
    ''' </summary>
    Private Const Sql1 As String = "Provider=SQLOLEDB;Data Source=srv;User ID=sa;Password=pw;Initial Catalog=db1;"
    Private Const Folder As String = "/srv/shared/archive/accounting/"
    ''' <summary>
    ''' Six copies of the 31-character Folder plus y.accdb make a 193-character path, so Ace2 comes
    ''' to 310 characters. That is more than the 256 used as a buffer size in
    ''' ProfileReadsAndWritesByTheRules, yet ChoosingAnEntryLoadsItsFields expects both the path and
    ''' the whole string back.
    ''' </summary>
    Private Const AcePath As String = Folder & Folder & Folder & Folder & Folder & Folder & "y.accdb"
    Private Const Ace2 As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & AcePath & ";Persist Security Info=True;Jet OLEDB:Database Password=pw2;user id=u2;"
    ''' <summary>
    ''' The integrated-security form has no User ID or Password, and loading it must tick CheckBox1
    ''' and leave the user and password boxes empty.
    ''' </summary>
    Private Const Sspi3 As String = "Provider=SQLOLEDB;Data Source=srv2;Integrated Security=SSPI;Initial Catalog=db2;"

    ''' <summary>
    ''' Every call starts in a new folder, and when no lines are given no Config.ini is written
    ''' there. Show raises the form's Load, so the saved entries are already listed when this
    ''' returns.
    ''' </summary>
    Private Function Open(ByVal ParamArray ini As String()) As ConnMain
        NewFolder()
        If ini.Length > 0 Then WriteIni(ini)
        Dim f As New ConnMain
        f.Show()
        Return f
    End Function

    Private Function Entries(ByVal f As ConnMain) As String()
        Return f.ListBox1.Items.Cast(Of String).ToArray
    End Function

    ''' <summary>
    ''' Three entries: two SQL Server ones of type 1 and one of type 3 holding Ace2, which the
    ''' loading test expects to check RadioButton4.
    ''' </summary>
    Private Function Three() As ConnMain
        Return Open("[ConnConfig]", "CountNum=3", "CN1=db1 srv", "CT1=1", "CStr1=" & Sql1, "CN2=tag", "CT2=3", "CStr2=" & Ace2, "CN3=db2 srv2", "CT3=1", "CStr3=" & Sspi3)
    End Function

    <Fact>
    Public Sub ListsTheSavedEntriesOnOpening()
        ' CountNum, not the keys present, sets how many entries show. CN2 is missing, so its name
        ' reads as 无.
        Using f = Open("[ConnConfig]", "CountNum=3", "CN1=db1 srv", "CN3=甲")
            Assert.Equal({"db1 srv", "无", "甲"}, Entries(f))
        End Using
    End Sub

    <Fact>
    Public Sub RebuildsTheConnectionStringForEachType()
        ' With no Config.ini at all, every edit of a box or an option rebuilds TextBox4 at once.
        Using f = Open()
            TypeInto(f.TextBox5, "srv")
            TypeInto(f.TextBox1, "db1")
            TypeInto(f.TextBox2, "sa")
            TypeInto(f.TextBox3, "pw")
            Assert.Equal(Sql1, f.TextBox4.Text)
            ' Ticking CheckBox1 replaces the login pair with Integrated Security=SSPI and disables
            ' the user box.
            f.CheckBox1.Checked = True
            Assert.Equal("Provider=SQLOLEDB;Data Source=srv;Integrated Security=SSPI;Initial Catalog=db1;", f.TextBox4.Text)
            Assert.False(f.TextBox2.Enabled)
            ' The file types put TextBox1 in Data Source and keep the password and user, though
            ' CheckBox1 is still ticked. The browse button shows for them only, and the Oracle
            ' form hides it again.
            f.RadioButton3.Checked = True
            Assert.Equal("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=db1;Persist Security Info=True;Jet OLEDB:Database Password=pw;user id=sa;", f.TextBox4.Text)
            Assert.True(f.Button1.Visible)
            f.RadioButton4.Checked = True
            Assert.Equal("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=db1;Persist Security Info=True;Jet OLEDB:Database Password=pw;user id=sa;", f.TextBox4.Text)
            f.RadioButton5.Checked = True
            Assert.Equal("Provider=MSDAORA.1;Password=pw;User ID=sa;Data Source=db1;Persist Security Info=True;", f.TextBox4.Text)
            Assert.False(f.Button1.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub BrowsePutsTheChosenFileIntoTheDatabaseName()
        Using f = Open()
            Dim db As String = MakeDb("a.mdb", "CREATE TABLE T(ID INTEGER)")
            f.RadioButton3.Checked = True
            ' The browse dialog is answered with db, which must come back as TextBox1 and so as
            ' the Jet Data Source.
            Answering(Sub() f.Button1.PerformClick(), Pick(db))
            Assert.Equal(db, f.TextBox1.Text)
            Assert.StartsWith("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & db & ";", f.TextBox4.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SaveNewAppendsAnEntry()
        Using f = Open("[ConnConfig]", "CountNum=1", "CN1=tag", "CT1=2", "CStr1=x")
            TypeInto(f.TextBox5, "srv")
            TypeInto(f.TextBox1, "db1")
            ' Saving a new entry raises exactly one message, answered OK.
            Dim seen = Answering(Sub() f.Button2.PerformClick(), Reply(DialogResult.OK))
            Assert.Equal("保存成功!", Said(seen.Single))
            Assert.Equal({"tag", "db1 srv"}, Entries(f))
            ' The new entry goes after the old one, with CountNum raised to 2. Keys are written
            ' per entry as CN, CT, CStr, and the SQL name is the database then the server. The
            ' untouched user and password boxes give empty User ID= and Password=.
            Assert.Equal(Join({"[ConnConfig]", "CountNum=2", "CN1=tag", "CT1=2", "CStr1=x", "CN2=db1 srv", "CT2=1", "CStr2=Provider=SQLOLEDB;Data Source=srv;User ID=;Password=;Initial Catalog=db1;", ""}, Environment.NewLine), ReadIni())
        End Using
    End Sub

    <Fact>
    Public Sub SaveEditOverwritesTheSelectedEntryAndAsksForOne()
        Using f = Three()
            Dim before As String = ReadIni()
            ' With nothing selected the edit button only asks, and the file must stay as it was.
            Assert.Equal("请选择!", Said(Answering(Sub() f.Button3.PerformClick(), Reply(DialogResult.OK)).Single))
            Assert.Equal(before, ReadIni())
            f.ListBox1.SelectedIndex = 1
            TypeInto(f.TextBox5, "new")
            Assert.Equal("保存成功!", Said(Answering(Sub() f.Button3.PerformClick(), Reply(DialogResult.OK)).Single))
            Assert.Equal({"db1 srv", "new", "db2 srv2"}, Entries(f))
            ' Only CN2 changes because loading entry 1 rebuilds Ace2 character for character, as
            ' ChoosingAnEntryLoadsItsFields checks. So CT2 and CStr2 are rewritten unchanged.
            Assert.Equal(before.Replace("CN2=tag", "CN2=new"), ReadIni())
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingAnEntryLoadsItsFields()
        Using f = Three()
            f.ListBox1.SelectedIndex = 0
            ' TextBox5 holds the server srv for this SQL Server entry, while for the file entry
            ' below it holds the saved name tag.
            Assert.Equal({True, "srv", "db1", "sa", "pw", False}, {f.RadioButton1.Checked, f.TextBox5.Text, f.TextBox1.Text, f.TextBox2.Text, f.TextBox3.Text, f.CheckBox1.Checked})
            f.ListBox1.SelectedIndex = 1
            Assert.Equal({True, "tag", AcePath, "u2", "pw2", False}, {f.RadioButton4.Checked, f.TextBox5.Text, f.TextBox1.Text, f.TextBox2.Text, f.TextBox3.Text, f.CheckBox1.Checked})
            Assert.Equal(Ace2, f.TextBox4.Text)
            f.ListBox1.SelectedIndex = 2
            Assert.Equal({True, "srv2", "db2", "", "", True}, {f.RadioButton1.Checked, f.TextBox5.Text, f.TextBox1.Text, f.TextBox2.Text, f.TextBox3.Text, f.CheckBox1.Checked})
            Assert.Equal(Sspi3, f.TextBox4.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedEntryAndAsksForOne()
        Using f = Three()
            Assert.Equal("请选择!", Said(Answering(Sub() f.Button4.PerformClick(), Reply(DialogResult.OK)).Single))
            Assert.Equal(3, f.ListBox1.Items.Count)
            f.ListBox1.SelectedIndex = 0
            ' Deleting a selected entry shows no message at all.
            Assert.Empty(Answering(Sub() f.Button4.PerformClick()))
            Assert.Equal({"tag", "db2 srv2"}, Entries(f))
            ' The list and the file stay in step after the delete: index 1 now loads the former
            ' third entry.
            f.ListBox1.SelectedIndex = 1
            Assert.Equal("db2", f.TextBox1.Text)
            ' Later entries move down one number, so tag keeps its type and string under CN1, CT1
            ' and CStr1.
            Assert.Contains("CountNum=2" & Environment.NewLine & "CN1=tag" & Environment.NewLine & "CT1=3" & Environment.NewLine & "CStr1=" & Ace2, ReadIni())
        End Using
    End Sub

    <Fact>
    Public Sub ReturnClosesTheWindow()
        Using f = Open()
            f.Button5.PerformClick()
            ' Button5 closes the window, and a form shown modelessly is disposed when closed.
            Assert.True(f.IsDisposed)
        End Using
    End Sub

    ''' <summary>
    ''' The profile rules that every entry rests on.
    ''' </summary>
    <Fact>
    Public Sub ProfileReadsAndWritesByTheRules()
        NewFolder()
        Dim file As String = AppPath & "x.ini"
        Dim buffer As New System.Text.StringBuilder("old")
        ' A missing file answers with the default and returns its length in characters, 2 here. It
        ' also replaces what the buffer held.
        Assert.Equal(2, GetPrivateProfileString("S", "k", "无处", buffer, 256, file))
        Assert.Equal("无处", buffer.ToString)
        ' Section and key match without regard to case. The third write overwrites Key and renames
        ' it KEY but leaves the header [S]. An empty value is written as k= rather than removing
        ' the key.
        WritePrivateProfileString("S", "Key", "值", file)
        WritePrivateProfileString("T", "k", "", file)
        WritePrivateProfileString("s", "KEY", "新值", file)
        WritePrivateProfileString("S", "other", "2", file)
        ' The file is in Encoding.Default with Environment.NewLine after every line, the last
        ' included. other=2, written after [T] existed, is placed at the end of [S].
        Assert.Equal(System.Text.Encoding.Default.GetBytes(Join({"[S]", "KEY=新值", "other=2", "[T]", "k=", ""}, Environment.NewLine)), IO.File.ReadAllBytes(file))
        ' A key that exists with an empty value returns 0 and an empty buffer, not the default.
        Assert.Equal(0, GetPrivateProfileString("T", "K", "无", buffer, 256, file))
        Assert.Equal("", buffer.ToString)
        ' A size of 2 leaves room for one character and the terminator, so 新值 is cut to 新 and the
        ' count is 1.
        Assert.Equal(1, GetPrivateProfileString("S", "key", "", buffer, 2, file))
        Assert.Equal("新", buffer.ToString)
        ' A missing section gives the default as well.
        GetPrivateProfileString("U", "k", "none", buffer, 256, file)
        Assert.Equal("none", buffer.ToString)
    End Sub

End Class
