' Builds boilerplate data-access code from a database table's column list. Saved connections are
' read from Config.ini into ComboBox1. Opening one fills ListBox1 with table names through the
' shared Conn, and picking a table fills Das with one row per column, which the user ticks in
' DataGridView1. Button2 passes the Edit number from ComboBox3 to the generator chosen in
' ComboBox2, and that generator rewrites RichTextBox1 using only the ticked columns. Edit 1 to 4
' select insert, update, load-into-controls and delete snippets where a generator has them. The
' steps must run in order (connection, table, ticks, generate) because the generators read Das and
' ListBox1.Text directly.
Imports System.Data.OleDb

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the column list of the table picked in ListBox1 as one DataTable with columns 选择, 名称,
    ''' 数据类型, 长度 and 功能说明. It is rebuilt on every selection, and the generators always read
    ''' Tables(0).
    ''' </summary>
    Private Das As DataSet
    ''' <summary>
    ''' Open connection that Button1_Click closes and replaces, and that the ListBox1 handler reads
    ''' column schema through.
    ''' </summary>
    Public Conn As OleDbConnection
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox

    ''' <summary>
    ''' Emits VB.NET WinForms code built on an OleDbDataAdapter. The text assumes the target form
    ''' has an adapter, a das DataSet with a table named like the chosen table, a Connection, and a
    ''' DataGridView1 with an id column. It also assumes a text control named after each ticked
    ''' column. Edit 0 leaves RichTextBox1 as it is, and any Edit outside 0 to 4 just clears it.
    ''' </summary>
    Public Sub VBWinNet_Code(Edit As Integer)
        Dim vsql As String = ""
        Select Case Edit
            Case 0
            Case 1
                RichTextBox1.Clear()
                RichTextBox1.AppendText("Dim i As Integer=0 " & vbCrLf)
                RichTextBox1.AppendText("adapter = Nothing " & vbCrLf)
                RichTextBox1.AppendText("adapter = New OleDbDataAdapter " & vbCrLf)
                RichTextBox1.AppendText("adapter.InsertCommand = New OleDbCommand " & vbCrLf)
                RichTextBox1.AppendText("adapter.InsertCommand.Connection = Connection " & vbCrLf)
                ' The loops all filter on 选择 and walk the rows in the same order, so the column
                ' list, the VALUES list and the assignments line up one for one.
                vsql = "Insert Into " & Me.ListBox1.Text & "("
                For L As Integer = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(L).Item("选择") = True Then
                        ' 数据类型 is pasted after OleDbType., so it must be a member name. 长度 becomes
                        ' the parameter size, which is 0 for columns without a character length.
                        RichTextBox1.AppendText("adapter.InsertCommand.Parameters.Add(""@" & Das.Tables(0).Rows(L).Item("名称") & """, OleDbType." & Das.Tables(0).Rows(L).Item("数据类型") & ", " & Das.Tables(0).Rows(L).Item("长度") & ", """ & Das.Tables(0).Rows(L).Item("名称") & """)     '" & Das.Tables(0).Rows(L).Item("功能说明") & "" & vbCrLf)
                        vsql = vsql & Das.Tables(0).Rows(L).Item("名称") & ","
                    End If
                Next
                ' Drops the last character, which is the comma after the final ticked name.
                ' Example: table T with a and b ticked reads Insert Into T(a,b here, and after the
                ' next loop and its trim it reads Insert Into T(a,b) VALUES (@a,@b).
                vsql = Microsoft.VisualBasic.Left(vsql, vsql.Length - 1)
                vsql = vsql & ") VALUES ("
                For L As Integer = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(L).Item("选择") = True Then
                        vsql = vsql & "@" & Das.Tables(0).Rows(L).Item("名称") & ","
                    End If
                Next
                vsql = Microsoft.VisualBasic.Left(vsql, vsql.Length - 1)
                vsql = vsql & ")"
                RichTextBox1.AppendText("adapter.InsertCommand.CommandText =""" & vsql & """" & vbCrLf)
                RichTextBox1.AppendText("das.Tables(""" & Me.ListBox1.Text & """).DefaultView.AddNew() " & vbCrLf)

                ' In the emitted code i is read after AddNew, so it points at the last grid row,
                ' which is taken to be the new record.
                RichTextBox1.AppendText("i = DataGridView1.RowCount - 1" & vbCrLf)
                For L As Integer = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(L).Item("选择") = True Then
                        RichTextBox1.AppendText("das.Tables(""" & Me.ListBox1.Text & """).DefaultView.Item(i).Item(""" & Das.Tables(0).Rows(L).Item("名称") & """) =" & Das.Tables(0).Rows(L).Item("名称") & ".Text    '" & Das.Tables(0).Rows(L).Item("功能说明") & "" & vbCrLf)
                    End If
                Next
                ' EndEdit commits the new row in the view before Update sends it through
                ' InsertCommand.
                RichTextBox1.AppendText("das.Tables(""" & Me.ListBox1.Text & """).DefaultView.Item(i).EndEdit() " & vbCrLf)
                RichTextBox1.AppendText("adapter.Update(das,""" & Me.ListBox1.Text & """)" & vbCrLf)
                RichTextBox1.AppendText("MessageBox.Show(""新增成功!"", ""OK"", MessageBoxButtons.OK, MessageBoxIcon.Information)" & vbCrLf)
            Case 2
                RichTextBox1.Clear()
                RichTextBox1.AppendText("Dim i As Integer = DataGridView1.SelectedRows.Item(0).Index   '当前选行" & vbCrLf)
                RichTextBox1.AppendText("adapter = Nothing " & vbCrLf)
                RichTextBox1.AppendText("adapter = New OleDbDataAdapter " & vbCrLf)
                RichTextBox1.AppendText("adapter.UpdateCommand = New OleDbCommand " & vbCrLf)
                RichTextBox1.AppendText("adapter.UpdateCommand.Connection = Connection " & vbCrLf)
                ' Parameters are emitted in the same row order as the SET list built below, as
                ' positional OleDb binding requires, and the chosen row's id last, for the where.
                For L As Integer = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(L).Item("选择") = True Then
                        RichTextBox1.AppendText("adapter.UpdateCommand.Parameters.Add(""@" & Das.Tables(0).Rows(L).Item("名称") & """, OleDbType." & Das.Tables(0).Rows(L).Item("数据类型") & ", " & Das.Tables(0).Rows(L).Item("长度") & ", """ & Das.Tables(0).Rows(L).Item("名称") & """)     '" & Das.Tables(0).Rows(L).Item("功能说明") & "" & vbCrLf)
                    End If
                Next
                RichTextBox1.AppendText("adapter.UpdateCommand.Parameters.AddWithValue(""@id"", DataGridView1.Item(""id"", i).Value)" & vbCrLf)
                vsql = "UPDATE " & Me.ListBox1.Text & " SET "
                For L As Integer = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(L).Item("选择") = True Then
                        vsql = vsql & "" & Das.Tables(0).Rows(L).Item("名称") & "=@" & Das.Tables(0).Rows(L).Item("名称") & ","
                    End If
                Next
                ' Example: a and b ticked on table T give UPDATE T SET a=@a,b=@b where id=@id once
                ' the trailing comma is cut.
                vsql = Microsoft.VisualBasic.Left(vsql, vsql.Length - 1)
                vsql = vsql & " where id=@id"
                RichTextBox1.AppendText("adapter.UpdateCommand.CommandText =""" & vsql & """" & vbCrLf)
                For L As Integer = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(L).Item("选择") = True Then
                        ' Writes each control's text into the selected row i of the view, so
                        ' Update finds a modified row and runs UpdateCommand for it.
                        RichTextBox1.AppendText("das.Tables(""" & Me.ListBox1.Text & """).DefaultView.Item(i).Item(""" & Das.Tables(0).Rows(L).Item("名称") & """) =" & Das.Tables(0).Rows(L).Item("名称") & ".Text    '" & Das.Tables(0).Rows(L).Item("功能说明") & "" & vbCrLf)
                    End If
                Next
                RichTextBox1.AppendText("das.Tables(""" & Me.ListBox1.Text & """).DefaultView.Item(i).EndEdit() " & vbCrLf)
                RichTextBox1.AppendText("adapter.Update(das,""" & Me.ListBox1.Text & """)" & vbCrLf)
                RichTextBox1.AppendText("MessageBox.Show(""保存成功!"", ""OK"", MessageBoxButtons.OK, MessageBoxIcon.Information)" & vbCrLf)
            Case 3
                RichTextBox1.Clear()
                RichTextBox1.AppendText("Me.Cursor = Cursors.WaitCursor" & vbCrLf)
                RichTextBox1.AppendText("On Error Resume Next" & vbCrLf)
                ' The emitted load code is the reverse mapping. Each ticked column of the selected
                ' grid row is copied into the control of the same name, and errors are skipped by
                ' On Error Resume Next.
                RichTextBox1.AppendText("Dim i As Integer = DataGridView1.SelectedRows.Item(0).Index" & vbCrLf)
                For L As Integer = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(L).Item("选择") = True Then
                        RichTextBox1.AppendText("" & Das.Tables(0).Rows(L).Item("名称") & ".Text =das.Tables(""" & Me.ListBox1.Text & """).DefaultView.Item(i).Item(""" & Das.Tables(0).Rows(L).Item("名称") & """)   '" & Das.Tables(0).Rows(L).Item("功能说明") & "" & vbCrLf)
                    End If
                Next
                RichTextBox1.AppendText("Me.Cursor = Cursors.Default" & vbCrLf)
                RichTextBox1.AppendText("GC.Collect()" & vbCrLf)

            Case 4
                RichTextBox1.Clear()
                ' The emitted delete refuses an empty grid and asks for confirmation, showing the
                ' row's 名称 value, before logging through Add操作记录.
                RichTextBox1.AppendText("    Try" & vbCrLf)
                RichTextBox1.AppendText("       If DataGridView1.RowCount <= 0 Then MessageBox.Show(""请先增加记录"",""请新增"", MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub" & vbCrLf)
                RichTextBox1.AppendText("        Dim i As Integer = DataGridView1.SelectedRows.Item(0).Index" & vbCrLf)
                RichTextBox1.AppendText("        If MessageBox.Show(""请问你是否真的要删除["" & DataGridView1.Item(""名称"", i).Value & ""记录吗?"", ""请确认"", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub" & vbCrLf)
                RichTextBox1.AppendText("        Add操作记录(""删除"" & DataGridView1.Item(""名称"", i).Value & ""记录"")" & vbCrLf)
                RichTextBox1.AppendText("        adapter = Nothing" & vbCrLf)
                RichTextBox1.AppendText("        adapter = New OleDbDataAdapter" & vbCrLf)
                RichTextBox1.AppendText("        adapter.DeleteCommand = New OleDbCommand" & vbCrLf)
                RichTextBox1.AppendText("        adapter.DeleteCommand.Connection = Connection" & vbCrLf)
                ' The table name is pasted into the SQL text, while the row's id goes through the
                ' @id parameter.
                RichTextBox1.AppendText("        adapter.DeleteCommand.CommandText = ""DELETE from " & Me.ListBox1.Text & " where ID =@id""" & vbCrLf)
                RichTextBox1.AppendText("        adapter.DeleteCommand.Parameters.AddWithValue(""@id"", DataGridView1.Item(""id"", i).Value)" & vbCrLf)
                ' Deleting row i from the view marks it deleted, so the following Update runs
                ' DeleteCommand for it.
                RichTextBox1.AppendText("        das.Tables(""" & Me.ListBox1.Text & """).DefaultView.Delete(i)" & vbCrLf)
                RichTextBox1.AppendText("        adapter.Update(das,""" & Me.ListBox1.Text & """)" & vbCrLf)
                RichTextBox1.AppendText("        adapter = Nothing" & vbCrLf)
                ' After a delete, the emitted code selects the first row again when more than one
                ' row remains.
                RichTextBox1.AppendText("        If DataGridView1.RowCount > 1 Then DataGridView1.Rows(0).Selected = True" & vbCrLf)
                RichTextBox1.AppendText("    Catch ex As ApplicationException" & vbCrLf)
                RichTextBox1.AppendText("        MessageBox.Show(""请选择要删除的记录!"", Nothing, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)" & vbCrLf)
                RichTextBox1.AppendText("    End Try" & vbCrLf)
                RichTextBox1.AppendText("    GC.Collect()" & vbCrLf)
            Case Else
                RichTextBox1.Clear()

        End Select
    End Sub

    ''' <summary>
    ''' Emits VB6 code for an Adodc1 data control, pairing each ticked column's bracketed recordset
    ''' field with the control of the same name. No SQL or parameters are built here, and only 名称
    ''' and 功能说明 are used, not type or length.
    ''' </summary>
    Public Sub VB_Code(Edit As Integer)
        Select Case Edit
            Case 0
            Case 1
                RichTextBox1.Clear()
                RichTextBox1.AppendText("Adodc1.Recordset.AddNew" & vbCrLf)
                For L As Integer = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(L).Item("选择") = True Then
                        RichTextBox1.AppendText("Adodc1.Recordset![" & Das.Tables(0).Rows(L).Item("名称") & "] = " & Das.Tables(0).Rows(L).Item("名称") & ".Text   '" & Das.Tables(0).Rows(L).Item("功能说明") & "" & vbCrLf)
                    End If
                Next
                RichTextBox1.AppendText("Adodc1.Recordset.Update" & vbCrLf)
                ' After Update, the emitted code calls Requery and Refresh so the control shows
                ' the saved data.
                RichTextBox1.AppendText("Adodc1.Recordset.Requery" & vbCrLf)
                RichTextBox1.AppendText("Adodc1.Refresh" & vbCrLf)
            Case 2
                RichTextBox1.Clear()
                RichTextBox1.AppendText("Adodc1.Recordset.Update" & vbCrLf)
                For L As Integer = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(L).Item("选择") = True Then
                        RichTextBox1.AppendText("Adodc1.Recordset![" & Das.Tables(0).Rows(L).Item("名称") & "] = " & Das.Tables(0).Rows(L).Item("名称") & ".Text   '" & Das.Tables(0).Rows(L).Item("功能说明") & "" & vbCrLf)
                    End If
                Next
                RichTextBox1.AppendText("Adodc1.Recordset.Update" & vbCrLf)
                RichTextBox1.AppendText("Adodc1.Recordset.Requery" & vbCrLf)
                RichTextBox1.AppendText("Adodc1.Refresh" & vbCrLf)
            Case 3
                RichTextBox1.Clear()
                RichTextBox1.AppendText("On Error Resume Next" & vbCrLf)
                ' The emitted guard exits on an empty recordset before any field is read.
                RichTextBox1.AppendText("If Adodc1.Recordset.RecordCount <= 0 Then Exit Sub" & vbCrLf)
                For L As Integer = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(L).Item("选择") = True Then
                        RichTextBox1.AppendText("" & Das.Tables(0).Rows(L).Item("名称") & ".Text=Adodc1.Recordset![" & Das.Tables(0).Rows(L).Item("名称") & "]   '" & Das.Tables(0).Rows(L).Item("功能说明") & "" & vbCrLf)
                    End If
                Next
            Case 4
                RichTextBox1.Clear()
                RichTextBox1.AppendText("If Adodc1.Recordset.RecordCount <= 0 Then Exit Sub" & vbCrLf)
                ' The confirmation text reads a fixed NameStr field, not a ticked column.
                RichTextBox1.AppendText("If MsgBox(""请问是否真的删除"" & Adodc1.Recordset![NameStr] & ""用户吗?"", vbInformation + vbYesNo + vbDefaultButton2) = vbNo Then Exit Sub" & vbCrLf)
                RichTextBox1.AppendText("Adodc1.Recordset.Delete" & vbCrLf)
                RichTextBox1.AppendText("Adodc1.Recordset.Requery" & vbCrLf)
                RichTextBox1.AppendText("Adodc1.Refresh" & vbCrLf)
            Case Else
                RichTextBox1.Clear()
        End Select
    End Sub
    ''' <summary>
    ''' Emits classic ASP code that copies posted form fields named after each ticked column into an
    ''' ADODB recordset, then sends the browser to a page named after the table. There is no Case 3,
    ''' so Edit 3 only clears RichTextBox1.
    ''' </summary>
    Public Sub ASP_Code(Edit As Integer)
        Select Case Edit
            Case 0
            Case 1
                RichTextBox1.Clear()
                RichTextBox1.AppendText("set rs=server.CreateObject(""adodb.recordset"")" & vbCrLf)
                ' The emitted insert opens at most one row of the table and then appends a new
                ' record with rs.addnew.
                RichTextBox1.AppendText("sql=""select top 1 * from " & Me.ListBox1.Text & " """ & vbCrLf)
                RichTextBox1.AppendText("rs.open sql,conn,2,3" & vbCrLf)
                RichTextBox1.AppendText("rs.addnew" & vbCrLf)
                For L As Integer = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(L).Item("选择") = True Then
                        RichTextBox1.AppendText("rs(""" & Das.Tables(0).Rows(L).Item("名称") & """)=request.Form(""" & Das.Tables(0).Rows(L).Item("名称") & """)    '" & Das.Tables(0).Rows(L).Item("功能说明") & "" & vbCrLf)
                    End If
                Next
                RichTextBox1.AppendText("rs.update" & vbCrLf)
                RichTextBox1.AppendText("rs.close : set rs=nothing" & vbCrLf)
                RichTextBox1.AppendText("response.Redirect(""" & Me.ListBox1.Text & ".asp"")" & vbCrLf)
                RichTextBox1.AppendText("Response.End" & vbCrLf)
            Case 2
                RichTextBox1.Clear()
                RichTextBox1.AppendText("set rs=server.CreateObject(""adodb.recordset"")" & vbCrLf)
                RichTextBox1.AppendText("set cmd=server.CreateObject(""adodb.command"")" & vbCrLf)
                RichTextBox1.AppendText("set cmd.ActiveConnection=conn" & vbCrLf)
                ' The emitted update selects the record whose id equals the request's id through a
                ' ? parameter. It then overwrites the ticked fields from the form before
                ' rs.update.
                RichTextBox1.AppendText("cmd.CommandText=""select top 1 * from " & Me.ListBox1.Text & "   where id=?""" & vbCrLf)
                RichTextBox1.AppendText("cmd.Parameters.Append cmd.CreateParameter(""id"",202,1,len(request(""id""))+1,request(""id""))" & vbCrLf)
                RichTextBox1.AppendText("rs.open cmd,,2,3" & vbCrLf)
                For L As Integer = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(L).Item("选择") = True Then
                        RichTextBox1.AppendText("rs(""" & Das.Tables(0).Rows(L).Item("名称") & """)=request.Form(""" & Das.Tables(0).Rows(L).Item("名称") & """)    '" & Das.Tables(0).Rows(L).Item("功能说明") & "" & vbCrLf)
                    End If
                Next
                RichTextBox1.AppendText("rs.update" & vbCrLf)
                RichTextBox1.AppendText("rs.close : set rs=nothing" & vbCrLf)
                RichTextBox1.AppendText("response.Redirect(""" & Me.ListBox1.Text & ".asp"")   " & vbCrLf)
                RichTextBox1.AppendText("Response.End" & vbCrLf)

            Case 4
                RichTextBox1.Clear()
                RichTextBox1.AppendText("set cmd=server.CreateObject(""adodb.command"")" & vbCrLf)
                RichTextBox1.AppendText("set cmd.ActiveConnection=Conn" & vbCrLf)
                ' The request's id is passed through cmd.Execute as the single argument for the ?
                ' placeholder.
                RichTextBox1.AppendText("cmd.CommandText=""Delete  From " & Me.ListBox1.Text & "  Where id=?""" & vbCrLf)
                RichTextBox1.AppendText("cmd.Execute ,Array(Request(""id""))" & vbCrLf)
                RichTextBox1.AppendText("set cmd=nothing" & vbCrLf)
                ' After deleting, the emitted script shows an alert and returns the browser to the
                ' table's page.
                RichTextBox1.AppendText("Response.Write(""<script language=javascript>alert('删除成功！');this.location.href='" & Me.ListBox1.Text & ".asp';</script>"")" & vbCrLf)
                RichTextBox1.AppendText("Response.End" & vbCrLf)
            Case Else
                RichTextBox1.Clear()
        End Select
    End Sub


    ''' <summary>
    ''' Selects the first generator and first Edit entry so Button2 always has valid choices, then
    ''' loads the saved connection names.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboBox2.SelectedIndex = 0
        ComboBox3.SelectedIndex = 0
        Call RefConn()
    End Sub

    ''' <summary>
    ''' Lists the saved connections of Config.ini as ConnMain.Ref lists them.
    ''' </summary>
    Public Sub RefConn()
        ComboBox1.Items.Clear()
        Dim sBuffer As New System.Text.StringBuilder(256)
        ' CountNum defaults to 0 when missing, and Val gives 0 for non-numeric text, so the loop
        ' then adds nothing. With CountNum=3 it adds CN1, CN2 and CN3, so list index k holds entry
        ' k+1, the numbering Button1_Click relies on. A missing CNi appears as 无, and each call
        ' overwrites sBuffer.
        Call IniEdit.GetPrivateProfileString("ConnConfig", "CountNum", "0", sBuffer, sBuffer.Capacity, AppPath & "Config.ini")
        For i As Integer = 1 To Val(sBuffer.ToString)
            Call IniEdit.GetPrivateProfileString("ConnConfig", "CN" & i, "无", sBuffer, sBuffer.Capacity, AppPath & "Config.ini")
            ComboBox1.Items.Add(sBuffer.ToString)
        Next
    End Sub

    ''' <summary>
    ''' Opens the chosen entry's connection string and lists its tables.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ComboBox1.SelectedIndex < 0 Then
            MessageBox.Show("请选择!")
            Exit Sub
        End If
        Dim sBuffer As New System.Text.StringBuilder(1024)
        ' Because & binds looser than +, the key is CStr followed by SelectedIndex+1, so the first
        ' item reads CStr1. A missing key yields an empty connection string, and the resulting
        ' exception lands in the Catch below.
        Call IniEdit.GetPrivateProfileString("ConnConfig", "CStr" & ComboBox1.SelectedIndex + 1, "", sBuffer, sBuffer.Capacity, AppPath & "Config.ini")
        Try
            ' The old connection is closed before it is replaced, and the table list is cleared
            ' first, so a failed open leaves ListBox1 empty with the error message shown.
            If Conn IsNot Nothing Then Conn.Close()
            ListBox1.Items.Clear()
            Conn = New OleDbConnection(sBuffer.ToString)
            Conn.Open()
            ' The fourth restriction is TABLE_TYPE, which limits the list to tables.
            For Each r As DataRow In Conn.GetSchema("Tables", New String() {Nothing, Nothing, Nothing, "TABLE"}).Rows
                ListBox1.Items.Add(r("TABLE_NAME"))
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills Das with one row per column of the chosen table, in ORDINAL_POSITION order. 数据类型 is
    ''' the OleDbType member's name, as the generators paste it after "OleDbType.".
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' Returning when nothing is selected keeps the previous Das.
        If ListBox1.SelectedItems.Count <= 0 Then Exit Sub
        ' Rebuilding Das on every selection drops all ticks made on the previous table.
        Das = New DataSet
        Dim t As DataTable = Das.Tables.Add(ListBox1.Text)
        t.Columns.Add("选择", GetType(Boolean))
        t.Columns.Add("名称", GetType(String))
        t.Columns.Add("数据类型", GetType(String))
        t.Columns.Add("长度", GetType(Integer))
        t.Columns.Add("功能说明", GetType(String))
        ' The third restriction is TABLE_NAME. Sorting by ORDINAL_POSITION fixes the order in
        ' which every generator emits the columns.
        For Each r As DataRow In Conn.GetSchema("Columns", New String() {Nothing, Nothing, ListBox1.Text}).Select("", "ORDINAL_POSITION")
            ' Every row starts unticked. DATA_TYPE is cast to OleDbType and turned into its member
            ' name, so a code equal to OleDbType.VarWChar becomes VarWChar, while a code with no
            ' member stays as its digits. A DBNull length or description becomes empty text, and
            ' Val turns the empty length into 0.
            t.Rows.Add(False, r("COLUMN_NAME"), CType(CInt(r("DATA_TYPE")), OleDbType).ToString, Val(r("CHARACTER_MAXIMUM_LENGTH").ToString), r("DESCRIPTION").ToString)
        Next
        ' Binding the grid to t lets the user tick 选择 directly in Das.
        DataGridView1.DataSource = t
    End Sub

    ''' <summary>
    ''' Writes the chosen generator's code for the chosen Edit into RichTextBox1.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Das is Nothing until a table has been picked.
        If ListBox1.SelectedItems.Count <= 0 OrElse Das Is Nothing Then
            MessageBox.Show("请选择!")
            Exit Sub
        End If
        ' Both calls push a pending cell edit, such as a checkbox just ticked, into Das before the
        ' generators read 选择. Without them the last tick could be missed.
        DataGridView1.EndEdit()
        Me.BindingContext(Das.Tables(0)).EndCurrentEdit()
        ' Val reads the leading number of the item text, so an entry beginning with 2 gives Edit
        ' 2. Text without a leading number gives 0, which VBWinNet_Code, VB_Code and ASP_Code
        ' treat as doing nothing.
        Dim Edit As Integer = Val(ComboBox3.Text)
        Select Case ComboBox2.SelectedIndex
            Case 0
                VBWinNet_Code(Edit)
            Case 1
                VB_Code(Edit)
            Case 2
                ASP_Code(Edit)
            Case 3
                CsharpAspNet_Code(Edit)
            Case 4
                VBAspNet_Code(Edit)
            Case 5
                CsharpWinNet_Code(Edit)
        End Select
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim f As New ConnMain
        ' ShowDialog blocks until ConnMain closes, so RefConn then picks up any entries it added
        ' or changed.
        f.ShowDialog(Me)
        Call RefConn()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim f As New 打印报表
        ' Show opens the form without blocking, with this form as its owner.
        f.Show(Me)
    End Sub

End Class
