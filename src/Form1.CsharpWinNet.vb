Partial Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the steps of VBWinNet_Code in C#, with the same Edit codes, the same names (adapter,
    ''' Connection, das, DataGridView1, a control named like each field) and 功能说明 as a trailing
    ''' comment.
    ''' </summary>
    Sub CsharpWinNet_Code(ByVal Edit As Integer)
        ' vsql holds the SQL text that the insert and update branches build from the same ticked
        ' field names.
        Dim vsql As String = ""
        ' t is the C# expression for the table in das named by ListBox1; for table News it is
        ' das.Tables["News"].
        Dim t As String = "das.Tables[""" & Me.ListBox1.Text & """]"
        Select Case Edit
            Case 0
            ' Edit 0 leaves the box untouched. Insert (1) and update (2) share one branch, and cmd
            ' picks which adapter command the emitted lines configure.
            Case 1, 2
                Dim cmd As String = If(Edit = 1, "adapter.InsertCommand", "adapter.UpdateCommand")
                ' names keeps the ticked field names in table order, so the column list, value
                ' list and SET list all come from one ordering.
                Dim names As New List(Of String)
                RichTextBox1.Clear()
                ' For update, the emitted code uses the selected grid row. For insert, i is reset
                ' after AddNew.
                RichTextBox1.AppendText(If(Edit = 1, "int i = 0;", "int i = DataGridView1.SelectedRows[0].Index;   //当前选行") & vbCrLf)
                RichTextBox1.AppendText("adapter = null;" & vbCrLf)
                RichTextBox1.AppendText("adapter = new OleDbDataAdapter();" & vbCrLf)
                RichTextBox1.AppendText(cmd & " = new OleDbCommand();" & vbCrLf)
                RichTextBox1.AppendText(cmd & ".Connection = Connection;" & vbCrLf)
                For Each r As DataRow In Das.Tables(0).Rows
                    If r("选择") = True Then
                        ' Each ticked field gets a typed parameter whose source column is the
                        ' field itself, so adapter.Update reads its value from the DataRow. 数据类型
                        ' must name an OleDbType member for the emitted line to compile.
                        RichTextBox1.AppendText(cmd & ".Parameters.Add(""@" & r("名称") & """, OleDbType." & r("数据类型") & ", " & r("长度") & ", """ & r("名称") & """);     //" & r("功能说明") & vbCrLf)
                        names.Add(r("名称"))
                    End If
                Next
                ' Only update binds @id. Its value comes from the grid's id column for the
                ' selected row.
                If Edit = 2 Then RichTextBox1.AppendText(cmd & ".Parameters.AddWithValue(""@id"", DataGridView1[""id"", i].Value);" & vbCrLf)
                If Edit = 1 Then
                    ' With ticked Title and Body on table News, this gives Insert Into
                    ' News(Title,Body) VALUES (@Title,@Body).
                    vsql = "Insert Into " & Me.ListBox1.Text & "(" & Join(names.ToArray, ",") & ") VALUES (@" & Join(names.ToArray, ",@") & ")"
                Else
                    ' For the same fields this gives UPDATE News SET Title=@Title,Body=@Body where
                    ' id=@id.
                    vsql = "UPDATE " & Me.ListBox1.Text & " SET " & Join(names.Select(Function(n) n & "=@" & n).ToArray, ",") & " where id=@id"
                End If
                RichTextBox1.AppendText(cmd & ".CommandText = """ & vsql & """;" & vbCrLf)
                If Edit = 1 Then
                    ' AddNew appends a row to the view, and the emitted code then takes the grid's
                    ' last row index as that row's position.
                    RichTextBox1.AppendText(t & ".DefaultView.AddNew();" & vbCrLf)
                    RichTextBox1.AppendText("i = DataGridView1.RowCount - 1;" & vbCrLf)
                End If
                For Each r As DataRow In Das.Tables(0).Rows
                    ' Each ticked control's Text is copied into the matching column of view row i.
                    If r("选择") = True Then RichTextBox1.AppendText(t & ".DefaultView[i][""" & r("名称") & """] = " & r("名称") & ".Text;    //" & r("功能说明") & vbCrLf)
                Next
                ' EndEdit commits the row before adapter.Update sends the table's changes through
                ' the configured command.
                RichTextBox1.AppendText(t & ".DefaultView[i].EndEdit();" & vbCrLf)
                RichTextBox1.AppendText("adapter.Update(das, """ & Me.ListBox1.Text & """);" & vbCrLf)
                RichTextBox1.AppendText("MessageBox.Show(""" & If(Edit = 1, "新增成功!", "保存成功!") & """, ""OK"", MessageBoxButtons.OK, MessageBoxIcon.Information);" & vbCrLf)
            Case 3
                RichTextBox1.Clear()
                RichTextBox1.AppendText("this.Cursor = Cursors.WaitCursor;" & vbCrLf)
                ' The empty catch swallows any failure, such as no selected row, so the controls
                ' keep their old text and the cursor is still reset.
                RichTextBox1.AppendText("try" & vbCrLf & "{" & vbCrLf)
                RichTextBox1.AppendText("    int i = DataGridView1.SelectedRows[0].Index;" & vbCrLf)
                For Each r As DataRow In Das.Tables(0).Rows
                    If r("选择") = True Then RichTextBox1.AppendText("    " & r("名称") & ".Text = " & t & ".DefaultView[i][""" & r("名称") & """].ToString();   //" & r("功能说明") & vbCrLf)
                Next
                RichTextBox1.AppendText("}" & vbCrLf & "catch { }" & vbCrLf)
                RichTextBox1.AppendText("this.Cursor = Cursors.Default;" & vbCrLf)
                RichTextBox1.AppendText("GC.Collect();" & vbCrLf)
            Case 4
                RichTextBox1.Clear()
                RichTextBox1.AppendText("try" & vbCrLf & "{" & vbCrLf)
                ' This guard returns before SelectedRows is read on an empty grid.
                RichTextBox1.AppendText("    if (DataGridView1.RowCount <= 0) { MessageBox.Show(""请先增加记录"", ""请新增"", MessageBoxButtons.OK, MessageBoxIcon.Information); return; }" & vbCrLf)
                RichTextBox1.AppendText("    int i = DataGridView1.SelectedRows[0].Index;" & vbCrLf)
                ' Button2 makes No the default, and only a No answer stops the delete.
                RichTextBox1.AppendText("    if (MessageBox.Show(""请问你是否真的要删除["" + DataGridView1[""名称"", i].Value + ""记录吗?"", ""请确认"", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) == DialogResult.No) return;" & vbCrLf)
                RichTextBox1.AppendText("    Add操作记录(""删除"" + DataGridView1[""名称"", i].Value + ""记录"");" & vbCrLf)
                RichTextBox1.AppendText("    adapter = null;" & vbCrLf)
                RichTextBox1.AppendText("    adapter = new OleDbDataAdapter();" & vbCrLf)
                RichTextBox1.AppendText("    adapter.DeleteCommand = new OleDbCommand();" & vbCrLf)
                RichTextBox1.AppendText("    adapter.DeleteCommand.Connection = Connection;" & vbCrLf)
                RichTextBox1.AppendText("    adapter.DeleteCommand.CommandText = ""DELETE from " & Me.ListBox1.Text & " where ID =@id"";" & vbCrLf)
                ' The id is read from the grid before the row is deleted from the view on the next
                ' line.
                RichTextBox1.AppendText("    adapter.DeleteCommand.Parameters.AddWithValue(""@id"", DataGridView1[""id"", i].Value);" & vbCrLf)
                RichTextBox1.AppendText("    " & t & ".DefaultView.Delete(i);" & vbCrLf)
                RichTextBox1.AppendText("    adapter.Update(das, """ & Me.ListBox1.Text & """);" & vbCrLf)
                RichTextBox1.AppendText("    adapter = null;" & vbCrLf)
                RichTextBox1.AppendText("    if (DataGridView1.RowCount > 1) DataGridView1.Rows[0].Selected = true;" & vbCrLf)
                ' Only ApplicationException is caught here, and any other exception propagates.
                RichTextBox1.AppendText("}" & vbCrLf & "catch (ApplicationException)" & vbCrLf & "{" & vbCrLf)
                RichTextBox1.AppendText("    MessageBox.Show(""请选择要删除的记录!"", null, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);" & vbCrLf)
                RichTextBox1.AppendText("}" & vbCrLf)
                RichTextBox1.AppendText("GC.Collect();" & vbCrLf)
            ' Any Edit value outside 0 to 4 just clears the box.
            Case Else
                RichTextBox1.Clear()
        End Select
    End Sub
End Class
