Imports System.Reflection
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a folder of their own for Config.ini and the databases, SQLite files, and
''' the answering of modal windows from a timer, so that no MessageBox or dialog is left open.
''' </summary>
Public Module Harness

    ''' <summary>
    ''' Points AppPath at a new empty folder and returns it.
    ''' </summary>
    Public Function NewFolder() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "weltalin-" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir)
        AppPath = dir
        Return dir
    End Function

    Public Sub WriteIni(ByVal ParamArray lines As String())
        File.WriteAllLines(AppPath & "Config.ini", lines)
    End Sub

    Public Function ReadIni() As String
        Return File.ReadAllText(AppPath & "Config.ini")
    End Function

    ''' <summary>
    ''' Makes the SQLite file name in AppPath by running sql, and returns its path.
    ''' </summary>
    Public Function MakeDb(ByVal name As String, ByVal sql As String) As String
        Dim file As String = AppPath & name
        Using c As New SqliteConnection("Data Source=" & file)
            c.Open()
            Using cmd As New SqliteCommand(sql, c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Return file
    End Function

    ''' <summary>
    ''' Runs act, answering each modal window it opens, in the order they come, with the next
    ''' answer; a window beyond the answers is closed. A window is answered once it has stood for a
    ''' tick, and again while it stays open after its answer has run. Returns the windows seen.
    ''' </summary>
    Public Function Answering(ByVal act As Action, ByVal ParamArray answers As Action(Of Form)()) As List(Of Form)
        Dim seen As New List(Of Form)
        Dim ticks As New Dictionary(Of Form, Integer)
        Dim running As New HashSet(Of Form)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If Not f.Modal OrElse Not f.Visible OrElse running.Contains(f) Then Continue For
                                   If Not seen.Contains(f) Then seen.Add(f)
                                   ticks(f) = If(ticks.ContainsKey(f), ticks(f), 0) + 1
                                   If ticks(f) Mod 20 <> 2 Then Continue For
                                   Dim i As Integer = seen.IndexOf(f)
                                   Dim answer As Action(Of Form) = If(i < answers.Length, answers(i), Sub(g) g.Close())
                                   running.Add(f)
                                   f.BeginInvoke(Sub()
                                                     answer(f)
                                                     running.Remove(f)
                                                 End Sub)
                               Next
                           End Sub
        t.Start()
        Try
            act()
        Finally
            t.Dispose()
        End Try
        Return seen
    End Function

    ''' <summary>
    ''' Closes a window with result.
    ''' </summary>
    Public Function Reply(ByVal result As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = result
    End Function

    ''' <summary>
    ''' Answers a file dialog with the file name, as its OK would, but without the dialog's own
    ''' checks of the folder it shows.
    ''' </summary>
    Public Function Pick(ByVal name As String) As Action(Of Form)
        Return Sub(f)
                   Dim dialog As FileDialog = FieldOf(f, "owner").GetValue(f)
                   dialog.FileName = name
                   FieldOf(dialog, "disable_form_closed_event").SetValue(dialog, True)
                   f.DialogResult = DialogResult.OK
               End Sub
    End Function

    ''' <summary>
    ''' The text that a MessageBox showed.
    ''' </summary>
    Public Function Said(ByVal f As Form) As String
        Return FieldOf(f, "msgbox_text").GetValue(f)
    End Function

    ''' <summary>
    ''' Types text into a box as a user would, so that its KeyUp runs.
    ''' </summary>
    Public Sub TypeInto(ByVal box As TextBox, ByVal text As String)
        box.Text = text
        GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {New KeyEventArgs(Keys.End)})
    End Sub

    Private Function FieldOf(ByVal o As Object, ByVal name As String) As FieldInfo
        Dim t As Type = o.GetType
        Do Until t.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance) IsNot Nothing
            t = t.BaseType
        Loop
        Return t.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance)
    End Function

End Module
