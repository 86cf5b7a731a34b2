''' <summary>
''' A form that builds OLE DB connection strings for SQL Server, two Access providers and Oracle
''' from its text boxes and radio buttons, and keeps them as numbered entries in the ConnConfig
''' section of Config.ini under AppPath. Each entry n has three keys: CN (display name), CT (type
''' code 1–4) and CStr (connection string), and CountNum holds how many there are. List box index i
''' maps to entry n = i + 1, so Ref is called after each write to keep list positions in step with
''' the INI numbering. Edits to the input fields rerun CompileConnStr to refresh TextBox4, and
''' selecting a list entry parses its stored string back into the fields.
''' </summary>
Public Class ConnMain

    Private Sub ConnMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The list must be filled from the INI before any selection or save can map list indexes
        ' to entry numbers.
        Call Ref()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim odb As New OpenFileDialog

        odb.Filter = "Access数据库|*.MDB|所有文件(*.*)|*.*"
        odb.FilterIndex = 1

        odb.InitialDirectory = My.Application.Info.DirectoryPath

        odb.ShowDialog()

        ' A cancelled dialog leaves FileName empty, so the path field is left unchanged.
        If Not odb.FileName = "" Then
            TextBox1.Text = odb.FileName
            ' Setting Text in code raises no KeyUp, so the string has to be rebuilt here.
            CompileConnStr()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            ' The new entry takes the next number. This relies on the list holding exactly
            ' CountNum items, which Ref ensures: with 3 entries listed, this writes CN4, CT4 and
            ' CStr4 and sets CountNum to 4.
            Dim i As Integer = ListBox1.Items.Count + 1
            If ConnType() = 1 Then
                ' For SQL Server the display name joins the catalog and the server with a space,
                ' for example "db srv". Other types store only the tag name.
                IniEdit.WritePrivateProfileString("ConnConfig", "CN" & i, TextBox1.Text & " " & TextBox5.Text, AppPath & "Config.ini")
            Else
                IniEdit.WritePrivateProfileString("ConnConfig", "CN" & i, TextBox5.Text, AppPath & "Config.ini")
            End If
            IniEdit.WritePrivateProfileString("ConnConfig", "CT" & i, ConnType(), AppPath & "Config.ini")
            IniEdit.WritePrivateProfileString("ConnConfig", "CStr" & i, TextBox4.Text, AppPath & "Config.ini")
            IniEdit.WritePrivateProfileString("ConnConfig", "CountNum", i, AppPath & "Config.ini")
            Call Ref()
            MessageBox.Show("保存成功!")
        Catch ex As ApplicationException
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            If ListBox1.SelectedItems.Count <= 0 Then
                MessageBox.Show("请选择!")
                Exit Sub
            End If
            ' Overwrites the selected entry in place, so CountNum is not changed.
            Dim i As Integer = ListBox1.SelectedIndex + 1
            If ConnType() = 1 Then
                IniEdit.WritePrivateProfileString("ConnConfig", "CN" & i, TextBox1.Text & " " & TextBox5.Text, AppPath & "Config.ini")
            Else
                IniEdit.WritePrivateProfileString("ConnConfig", "CN" & i, TextBox5.Text, AppPath & "Config.ini")
            End If
            IniEdit.WritePrivateProfileString("ConnConfig", "CT" & i, ConnType(), AppPath & "Config.ini")
            IniEdit.WritePrivateProfileString("ConnConfig", "CStr" & i, TextBox4.Text, AppPath & "Config.ini")
            Call Ref()
            MessageBox.Show("保存成功!")
        Catch ex As ApplicationException
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub Ref()
        ListBox1.Items.Clear()
        Dim m As Integer = 0
        Dim sBuffer As New System.Text.StringBuilder(256)
        ' A missing CountNum reads as "0", and Val turns non-numeric text into 0, so either case
        ' gives an empty list.
        Call IniEdit.GetPrivateProfileString("ConnConfig", "CountNum", "0", sBuffer, sBuffer.Capacity, AppPath & "Config.ini")
        m = Val(sBuffer.ToString)
        For i As Integer = 1 To m
            ' The buffer is reused; each read overwrites its contents, and a missing CN key shows
            ' the default text.
            Call IniEdit.GetPrivateProfileString("ConnConfig", "CN" & i, "无", sBuffer, sBuffer.Capacity, AppPath & "Config.ini")
            ListBox1.Items.Add(sBuffer.ToString)
        Next
    End Sub

    ''' <summary>
    ''' Maps the checked radio button to the stored type code. RadioButton2 has no code, and if none
    ''' of the four is checked the function returns the Integer default, 0.
    ''' </summary>
    Public Function ConnType() As Integer
        If RadioButton1.Checked = True Then Return 1
        If RadioButton3.Checked = True Then Return 2
        If RadioButton4.Checked = True Then Return 3
        If RadioButton5.Checked = True Then Return 4
    End Function

    ''' <summary>
    ''' The meaning of the fields depends on the type. For SQL Server, TextBox5 is the server and
    ''' TextBox1 the catalog. For Access, TextBox1 is the file path. For Oracle, TextBox1 is the
    ''' data source. For example, server "srv", catalog "db" and CheckBox1 checked give
    ''' "Provider=SQLOLEDB;Data Source=srv;Integrated Security=SSPI;Initial Catalog=db;".
    ''' </summary>
    Public Sub CompileConnStr()
        If RadioButton1.Checked = True Then
            If CheckBox1.Checked = True Then
                TextBox4.Text = "Provider=SQLOLEDB;" & "Data Source=" & TextBox5.Text & ";Integrated Security=SSPI;Initial Catalog=" & TextBox1.Text & ";"
            Else
                TextBox4.Text = "Provider=SQLOLEDB;" & "Data Source=" & TextBox5.Text & ";User ID=" & TextBox2.Text & ";Password=" & TextBox3.Text & ";Initial Catalog=" & TextBox1.Text & ";"
            End If
            Button1.Visible = False
            TextBox1.Width = TextBox5.Width
            CheckBox1.Visible = True
            TextBox5.Visible = True
            Label6.Text = "服务器地址："
            ' With integrated security the user and password fields are not part of the string, so
            ' they are disabled.
            If CheckBox1.Checked = True Then
                TextBox2.Enabled = False
                TextBox3.Enabled = False
            Else
                TextBox2.Enabled = True
                TextBox3.Enabled = True
            End If
        ElseIf RadioButton3.Checked = True Then
            Button1.Visible = True
            ' The Jet 4.0 string takes the file path as Data Source and the password as the
            ' database password.
            TextBox4.Text = "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & TextBox1.Text & ";" & "Persist Security Info=True;" & "Jet OLEDB:Database Password=" & TextBox3.Text & ";" & "user id=" & TextBox2.Text & ";"
            CheckBox1.Visible = False
            TextBox1.Width = 230
            Label6.Text = "连接标记名："
            TextBox2.Enabled = True
            TextBox3.Enabled = True
        ElseIf RadioButton4.Checked = True Then
            Button1.Visible = True
            ' Same layout as the Jet branch; only the provider name differs.
            TextBox4.Text = "Provider=Microsoft.ACE.OLEDB.12.0;" & "Data Source=" & TextBox1.Text & ";" & "Persist Security Info=True;" & "Jet OLEDB:Database Password=" & TextBox3.Text & ";" & "user id=" & TextBox2.Text & ";"
            CheckBox1.Visible = False
            Label6.Text = "连接标记名："
            TextBox1.Width = 230
            TextBox2.Enabled = True
            TextBox3.Enabled = True
        ElseIf RadioButton5.Checked = True Then
            Button1.Visible = False
            TextBox1.Width = TextBox5.Width
            CheckBox1.Visible = False
            Label6.Text = "连接标记名："
            TextBox2.Enabled = True
            TextBox3.Enabled = True
            ' The Oracle string takes its Data Source from TextBox1, with no browse button shown.
            TextBox4.Text = "Provider=MSDAORA.1;" & "Password=" & TextBox3.Text & ";User ID=" & TextBox2.Text & ";Data Source=" & TextBox1.Text & ";Persist Security Info=True;"
        End If
    End Sub

    Private Sub TextBox2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyUp
        ' Each keystroke in a field rebuilds the string so TextBox4 tracks the typed values.
        CompileConnStr()
    End Sub

    Private Sub TextBox3_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyUp
        CompileConnStr()
    End Sub

    Private Sub TextBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyUp
        CompileConnStr()
    End Sub

    Private Sub TextBox5_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyUp
        CompileConnStr()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        CompileConnStr()
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' CheckedChanged fires on both the button being cleared and the one being set, so a switch
        ' can rebuild the string twice, with the same result.
        CompileConnStr()
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        CompileConnStr()
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        CompileConnStr()
    End Sub

    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        CompileConnStr()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Me.Close()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' Fires with nothing selected after the list is cleared or refilled, so it returns early.
        If ListBox1.SelectedItems.Count <= 0 Then Exit Sub
        Dim s1 As String
        Dim i As Integer = ListBox1.SelectedIndex + 1
        Dim sBuffer As New System.Text.StringBuilder(1024)
        ' A missing CT key is treated as type 1 (SQL Server).
        Call IniEdit.GetPrivateProfileString("ConnConfig", "CT" & i, "1", sBuffer, sBuffer.Capacity, AppPath & "Config.ini")
        Dim v As Integer = Val(sBuffer.ToString)
        Select Case v
            Case 1
                ' Checking a radio button fires CompileConnStr, which builds a string from the old
                ' field values. The stored CStr read below then overwrites TextBox4.
                RadioButton1.Checked = True
            Case 2
                RadioButton3.Checked = True
                ' For non-SQL types CN is the plain tag name, so it can go straight into TextBox5.
                ' The composite SQL Server name is not loaded back.
                Call IniEdit.GetPrivateProfileString("ConnConfig", "CN" & i, "", sBuffer, sBuffer.Capacity, AppPath & "Config.ini")
                TextBox5.Text = sBuffer.ToString
            Case 3
                RadioButton4.Checked = True
                Call IniEdit.GetPrivateProfileString("ConnConfig", "CN" & i, "", sBuffer, sBuffer.Capacity, AppPath & "Config.ini")
                TextBox5.Text = sBuffer.ToString
            Case 4
                RadioButton5.Checked = True
                Call IniEdit.GetPrivateProfileString("ConnConfig", "CN" & i, "", sBuffer, sBuffer.Capacity, AppPath & "Config.ini")
                TextBox5.Text = sBuffer.ToString
        End Select
        Call IniEdit.GetPrivateProfileString("ConnConfig", "CStr" & i, "", sBuffer, sBuffer.Capacity, AppPath & "Config.ini")
        TextBox4.Text = sBuffer.ToString
        ' An upper-cased copy makes the searches case-insensitive. The positions found in it are
        ' used to cut from the original text so values keep their case.
        s1 = Trim(sBuffer.ToString.ToUpper)
        Dim ts As String = ""
        If InStr(s1, "Source".ToUpper) > 0 Then
            ' Adding 7 skips "SOURCE=". For "Data Source=srv;User ID=sa;" the cut gives "srv;User
            ' ID=sa;", and trimming at the first ';' leaves "srv".
            ts = Mid(sBuffer.ToString, InStr(s1, "Source".ToUpper) + 7)
            If InStr(ts, ";") > 0 Then ts = Mid(ts, 1, InStr(ts, ";") - 1)
            ' For SQL Server the data source is the server field. For the other types it is the
            ' path or source in TextBox1.
            If v = 1 Then
                TextBox5.Text = ts
            Else
                TextBox1.Text = ts
            End If
        Else
            TextBox1.Text = ""
        End If
        If InStr(s1, "user ID".ToUpper) > 0 Then
            ' Adding 8 skips "USER ID=".
            ts = Mid(sBuffer.ToString, InStr(s1, "user ID".ToUpper) + 8)
            If InStr(ts, ";") > 0 Then ts = Mid(ts, 1, InStr(ts, ";") - 1)
            TextBox2.Text = ts
        Else
            TextBox2.Text = ""
        End If
        If InStr(s1, "Password".ToUpper) > 0 Then
            ' Adding 9 skips "PASSWORD=". In the Access strings the first match is inside "Jet
            ' OLEDB:Database Password=", which comes before user id.
            ts = Mid(sBuffer.ToString, InStr(s1, "Password".ToUpper) + 9)
            If InStr(ts, ";") > 0 Then ts = Mid(ts, 1, InStr(ts, ";") - 1)
            TextBox3.Text = ts
        Else
            TextBox3.Text = ""
        End If
        If InStr(s1, "Catalog".ToUpper) > 0 Then
            ' Adding 8 skips "CATALOG="; only SQL Server strings contain it.
            ts = Mid(sBuffer.ToString, InStr(s1, "Catalog".ToUpper) + 8)
            If InStr(ts, ";") > 0 Then ts = Mid(ts, 1, InStr(ts, ";") - 1)
            TextBox1.Text = ts
        ElseIf v = 1 Then
            TextBox1.Text = ""
        End If
        ' Changing CheckBox1 here fires CheckedChanged, which rebuilds TextBox4 from the fields
        ' just parsed.
        If InStr(s1, "SSPI".ToUpper) > 0 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected entry by shifting every later entry down one slot and lowering
    ''' CountNum.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If ListBox1.SelectedItems.Count <= 0 Then
            MessageBox.Show("请选择!")
            Exit Sub
        End If
        ' CountNum is lowered first so that Ref lists only the shifted entries. The old last slot
        ' is left behind with empty values.
        IniEdit.WritePrivateProfileString("ConnConfig", "CountNum", ListBox1.Items.Count - 1, AppPath & "Config.ini")
        Dim sBuffer As New System.Text.StringBuilder(1024)
        ' Each pass copies entry n + 1 into entry n, where n = i + 1. With 4 entries and CN2
        ' deleted, CountNum becomes 3 and the loop copies 3→2, 4→3, then the missing 5 as empty
        ' text →4.
        For i As Integer = ListBox1.SelectedIndex To (ListBox1.Items.Count - 1)
            Call IniEdit.GetPrivateProfileString("ConnConfig", "CN" & i + 2, "", sBuffer, sBuffer.Capacity, AppPath & "Config.ini")
            IniEdit.WritePrivateProfileString("ConnConfig", "CN" & i + 1, sBuffer.ToString, AppPath & "Config.ini")
            Call IniEdit.GetPrivateProfileString("ConnConfig", "CT" & i + 2, "", sBuffer, sBuffer.Capacity, AppPath & "Config.ini")
            IniEdit.WritePrivateProfileString("ConnConfig", "CT" & i + 1, sBuffer.ToString, AppPath & "Config.ini")
            Call IniEdit.GetPrivateProfileString("ConnConfig", "CStr" & i + 2, "", sBuffer, sBuffer.Capacity, AppPath & "Config.ini")
            IniEdit.WritePrivateProfileString("ConnConfig", "CStr" & i + 1, sBuffer.ToString, AppPath & "Config.ini")
        Next
        Ref()
    End Sub


End Class
