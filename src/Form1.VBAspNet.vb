' Generates VB.NET source text for ASP.NET data pages and writes it into RichTextBox1, with one
' template for each value of the Edit argument. Column metadata comes from the rows of
' Das.Tables(0). The 选择 field decides whether a column is included, 名称 gives the column and
' control name, 数据类型 picks how the value is converted, and 功能说明 is copied into a trailing comment
' on each generated line. The table name is whatever ListBox1.Text holds when the method runs, so
' the list selection and the ticks in Das must be set before calling. The generated code uses
' OleDb with positional ? markers, so each SQL template emits its parameter lines in the same row
' order as its column list.
Imports System.Data.OleDb
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Edit picks the template: 1 and 5 insert, 2 and 6 update, 3 and 7 load one record into form
    ''' controls, and 4 deletes. 0 leaves the box untouched, and any other value just empties it.
    ''' Templates 1 to 7 each start by clearing RichTextBox1, so output never builds up across
    ''' calls.
    ''' </summary>
    Sub VBAspNet_Code(ByVal Edit As Integer)
        ' tmp collects the SQL text for templates 1 and 2 only; templates 5 and 6 stream the SQL
        ' straight into the box instead.
        Dim tmp As String = ""
        ' j and k serve only insert template 1; the other templates reuse i.
        Dim i, j, k As Integer
        Select Case Edit
            Case 0
            Case 1  'Insert
                RichTextBox1.Clear()
                ' The snippet refers to Conn(), GetRequest, AddLog, NewGuid and MessgBox only as
                ' text, so they must exist in the page where the output is pasted; this method
                ' calls none of them.
                RichTextBox1.AppendText("Dim SqlCommand As OleDbCommand = New OleDbCommand" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Connection = Conn()" & vbCrLf)
                ' Column list: each ticked row appends its 名称 plus a comma. For example, ticked
                ' ID, Title and CreatedDate on table News give "Insert Into
                ' News(ID,Title,CreatedDate,".
                tmp = "Insert Into " & Me.ListBox1.Text & "("
                For i = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(i).Item("选择") = True Then
                        tmp = tmp & Das.Tables(0).Rows(i).Item("名称") & ","
                    End If
                Next
                ' Left(tmp, Length - 1) drops the final character. With at least one ticked row
                ' that is the trailing comma, turning the example into "Insert Into
                ' News(ID,Title,CreatedDate".
                tmp = Microsoft.VisualBasic.Left(tmp, tmp.Length - 1)
                tmp &= ") VALUES ("
                ' One ? per ticked row, walked with the same filter as the column list so the
                ' marker count matches the columns. The example becomes "... VALUES (?,?,?" after
                ' the trim and the closing ")".
                For j = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(j).Item("选择") = True Then
                        tmp &= "?" & ","
                    End If
                Next
                tmp = Microsoft.VisualBasic.Left(tmp, tmp.Length - 1)
                tmp &= ")"
                ' The SQL is wrapped in doubled quote characters so the output line reads
                ' SqlCommand.CommandText ="..." as a VB string literal.
                RichTextBox1.AppendText("SqlCommand.CommandText =" & """" & tmp & """" & vbCrLf)
                ' A third pass over the same rows emits one parameter line per ticked row. OleDb
                ' binds ? markers by position, not by the @name given, so this loop must keep the
                ' same filter and order as the two loops above or values land in the wrong
                ' columns.
                For k = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(k).Item("选择") = True Then
                        ' Names are compared through UCase, so id, Id and ID all take the ID
                        ' branch. ID binds NewGuid() instead of request data, CreatedDate binds
                        ' the current time, and everything else falls through to the switch on
                        ' 数据类型.
                        Select Case UCase(Das.Tables(0).Rows(k).Item("名称"))
                            Case UCase("ID")
                                RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(" & """" & "@" & Das.Tables(0).Rows(k).Item("名称") & """" & ", NewGuid())            '" & Das.Tables(0).Rows(k).Item("功能说明") & "" & vbCrLf)
                            Case UCase("CreatedDate")
                                RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(" & """" & "@" & Das.Tables(0).Rows(k).Item("名称") & """" & ", OleDbType.Date).Value= Now.ToString            '" & Das.Tables(0).Rows(k).Item("功能说明") & "" & vbCrLf)
                            Case Else
                                ' The type switch is also case-insensitive. Date columns get a
                                ' guarded block, Integer and Decimal are wrapped in Val, and any
                                ' other type passes the request string unchanged.
                                Select Case UCase(Das.Tables(0).Rows(k).Item("数据类型"))
                                    Case UCase("Date")
                                        ' The generated If/Else stores DBNull for an empty request
                                        ' value instead of passing it to CDate. A non-empty value
                                        ' still goes through CDate, which throws in the generated
                                        ' page if the text is not a date.
                                        RichTextBox1.AppendText("If GetRequest(" & """" & Das.Tables(0).Rows(k).Item("名称") & """" & ") <> " & """" & """" & " Then" & vbCrLf)

                                        RichTextBox1.AppendText("    SqlCommand.Parameters.Add(" & """" & "@" & Das.Tables(0).Rows(k).Item("名称") & """" & ",OleDbType.Date).Value= CDate( GetRequest(" & """" & Das.Tables(0).Rows(k).Item("名称") & """" & "))            '" & Das.Tables(0).Rows(k).Item("功能说明") & "" & vbCrLf)
                                        RichTextBox1.AppendText("Else" & vbCrLf)
                                        RichTextBox1.AppendText("    SqlCommand.Parameters.Add(" & """" & "@" & Das.Tables(0).Rows(k).Item("名称") & """" & ",OleDbType.Date).Value= DBNull.Value            '" & Das.Tables(0).Rows(k).Item("功能说明") & "" & vbCrLf)
                                        RichTextBox1.AppendText("End If" & vbCrLf)
                                    Case UCase("Integer")
                                        ' Val in the generated code reads the leading number of
                                        ' the string, so "12abc" binds 12 and "abc" binds 0 rather
                                        ' than raising an error. The Integer and Decimal branches
                                        ' emit identical lines.
                                        RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(" & """" & "@" & Das.Tables(0).Rows(k).Item("名称") & """" & ", Val(" & "GetRequest(" & """" & Das.Tables(0).Rows(k).Item("名称") & """" & ")))            '" & Das.Tables(0).Rows(k).Item("功能说明") & "" & vbCrLf)
                                    Case UCase("Decimal")
                                        RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(" & """" & "@" & Das.Tables(0).Rows(k).Item("名称") & """" & ", Val(" & "GetRequest(" & """" & Das.Tables(0).Rows(k).Item("名称") & """" & ")))            '" & Das.Tables(0).Rows(k).Item("功能说明") & "" & vbCrLf)
                                    Case Else
                                        RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(" & """" & "@" & Das.Tables(0).Rows(k).Item("名称") & """" & ", " & "GetRequest(" & """" & Das.Tables(0).Rows(k).Item("名称") & """" & "))            '" & Das.Tables(0).Rows(k).Item("功能说明") & "" & vbCrLf)
                                End Select
                        End Select
                    End If
                Next
                ' The generated page executes the command, disposes it, logs the action and then
                ' redirects, in that order.
                RichTextBox1.AppendText("SqlCommand.ExecuteNonQuery()" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Dispose" & vbCrLf)
                RichTextBox1.AppendText("AddLog(" & """" & "新增" & """" & " & GetRequest(" & """" & "NameStr" & """" & ") & " & """" & "项目名称" & """" & ")" & vbCrLf)
                ' The redirect targets <table>.aspx and carries Classification, SubClassification
                ' and Page from the current request. The doubled quotes and " & " pieces close and
                ' reopen string literals inside the generated line.
                RichTextBox1.AppendText("Response.Redirect(" & """" & "" & Me.ListBox1.Text & ".aspx?Classification=" & """" & " & GetRequest(" & """" & "Classification" & """" & ")" & "&" & """" & "&SubClassification=" & """" & " & GetRequest(" & """" & "SubClassification" & """" & ")" & "&" & """" & "&Page=" & """" & " & GetRequest(" & """" & "Page" & """" & "), True" & ")" & vbCrLf)
                RichTextBox1.AppendText("" & vbCrLf)
            Case 2  'Save Update
                RichTextBox1.Clear()
                RichTextBox1.AppendText("Dim SqlCommand As OleDbCommand = New OleDbCommand" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Connection = Conn()" & vbCrLf)
                ' Each ticked non-ID column becomes "name=?,". With ticked ID, Title and Body, the
                ' text is "UPDATE News SET Title=?,Body=?," before the trim removes the last
                ' comma.
                tmp = "UPDATE " & Me.ListBox1.Text & " SET "
                For i = 0 To Das.Tables(0).Rows.Count - 1
                    ' ID stays out of SET; the parameter loop below binds it only for the WHERE.
                    If Das.Tables(0).Rows(i).Item("选择") = True And UCase(Das.Tables(0).Rows(i).Item("名称")) <> UCase("ID") Then
                        tmp = tmp & "" & Das.Tables(0).Rows(i).Item("名称") & "=?" & ","
                    End If
                Next
                tmp = Microsoft.VisualBasic.Left(tmp, tmp.Length - 1)
                ' The ID marker comes last in the SQL, which is why @ID is bound after the
                ' parameter loop rather than inside it.
                tmp &= " where id=?"
                RichTextBox1.AppendText("SqlCommand.CommandText =" & """" & tmp & """" & vbCrLf)
                For i = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(i).Item("选择") = True Then
                        Select Case UCase(Das.Tables(0).Rows(i).Item("名称"))
                            ' ID matches an empty case and emits nothing here, which keeps it out
                            ' of the SET positions. It is bound once at the end for the WHERE
                            ' marker.
                            Case UCase("ID")
                            ' CreatedDate is overwritten with the current time on every save, just
                            ' as on insert.
                            Case UCase("CreatedDate")
                                RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(" & """" & "@" & Das.Tables(0).Rows(i).Item("名称") & """" & ", OleDbType.Date).Value= Now.ToString            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                            Case Else
                                Select Case UCase(Das.Tables(0).Rows(i).Item("数据类型"))
                                    Case UCase("Date")
                                        RichTextBox1.AppendText("If GetRequest(" & """" & Das.Tables(0).Rows(i).Item("名称") & """" & ") <> " & """" & """" & " Then" & vbCrLf)

                                        RichTextBox1.AppendText("    SqlCommand.Parameters.Add(" & """" & "@" & Das.Tables(0).Rows(i).Item("名称") & """" & ",OleDbType.Date).Value= CDate( GetRequest(" & """" & Das.Tables(0).Rows(i).Item("名称") & """" & "))            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                                        RichTextBox1.AppendText("Else" & vbCrLf)
                                        RichTextBox1.AppendText("    SqlCommand.Parameters.Add(" & """" & "@" & Das.Tables(0).Rows(i).Item("名称") & """" & ",OleDbType.Date).Value= DBNull.Value            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                                        RichTextBox1.AppendText("End If" & vbCrLf)
                                    Case UCase("Integer")
                                        RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(" & """" & "@" & Das.Tables(0).Rows(i).Item("名称") & """" & ", Val(" & "GetRequest(" & """" & Das.Tables(0).Rows(i).Item("名称") & """" & ")))            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                                    Case UCase("Decimal")
                                        RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(" & """" & "@" & Das.Tables(0).Rows(i).Item("名称") & """" & ", Val(" & "GetRequest(" & """" & Das.Tables(0).Rows(i).Item("名称") & """" & ")))            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                                    Case Else
                                        RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(" & """" & "@" & Das.Tables(0).Rows(i).Item("名称") & """" & ", " & "GetRequest(" & """" & Das.Tables(0).Rows(i).Item("名称") & """" & "))            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                                End Select
                        End Select
                    End If
                Next
                ' Bound last to match the final ? in " where id=?". The value comes from the ID
                ' request field whether or not the ID row was ticked.
                RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(" & """" & "@ID" & """" & ", GetRequest(" & """" & "ID" & """" & "))" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.ExecuteNonQuery()" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Dispose" & vbCrLf)
                RichTextBox1.AppendText("AddLog(" & """" & "保存" & """" & " & GetRequest(" & """" & "NameStr" & """" & ") & " & """" & "项目名称" & """" & ")" & vbCrLf)
                ' Instead of redirecting, the generated save sets Msg to a script tag that shows
                ' an alert and calls EditClose. The following line emits a commented-out MessgBox
                ' alternative.
                RichTextBox1.AppendText("Msg = " & """" & "<script language=javascript>alert('保存成功!');EditClose('Ref');</script>" & """" & vbCrLf)
                RichTextBox1.AppendText("' MessgBox(" & """" & "保存成功" & """" & ", " & """" & "" & Me.ListBox1.Text & ".aspx" & """" & ")" & vbCrLf)
                RichTextBox1.AppendText("" & vbCrLf)
            Case 3  '生成 Load
                RichTextBox1.Clear()
                RichTextBox1.AppendText("Dim SqlCommand As OleDbCommand = New OleDbCommand" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Connection = Conn()" & vbCrLf)
                ' The generated load selects the whole row by ID into tlb and reports a message
                ' when no row matches. tlb is assigned without a Dim, so it must already be
                ' declared where the snippet is pasted.
                RichTextBox1.AppendText("SqlCommand.CommandText =" & """" & "Select * From " & Me.ListBox1.Text & " Where Id=?" & """" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(" & """" & "@ID" & """" & ", GetRequest(" & """" & "ID" & """" & "))" & vbCrLf)
                RichTextBox1.AppendText("tlb = New DataTable" & vbCrLf)
                RichTextBox1.AppendText("Dim SqlAdapter As OleDbDataAdapter = New OleDbDataAdapter(SqlCommand)" & vbCrLf)
                RichTextBox1.AppendText("SqlAdapter.Fill(tlb)" & vbCrLf)
                RichTextBox1.AppendText("SqlAdapter.Dispose" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Dispose" & vbCrLf)
                RichTextBox1.AppendText("If tlb.Rows.Count <= 0 Then" & vbCrLf)
                RichTextBox1.AppendText("     MessgBox(" & """" & "没有找到相关信息!" & """" & ")" & vbCrLf)
                RichTextBox1.AppendText("'     FormMultiView.SetActiveView(Main)" & vbCrLf)
                RichTextBox1.AppendText("Else" & vbCrLf)
                ' Field assignments are emitted only inside the generated Else branch, so they
                ' read tlb.Rows(0) only when a row was found.
                For i = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(i).Item("选择") = True Then
                        Select Case UCase(Das.Tables(0).Rows(i).Item("名称"))
                            Case UCase("ID")
                            ' State, Recommend and Sex are treated as two-choice fields. A stored
                            ' 1 ticks the control named <name>1, and any other value ticks
                            ' <name>0. The three branches emit identical text.
                            Case UCase("State")
                                RichTextBox1.AppendText("     If tlb.Rows(0)(" & """" & Das.Tables(0).Rows(i).Item("名称") & """" & ") = 1 Then" & vbCrLf)
                                RichTextBox1.AppendText("        " & Das.Tables(0).Rows(i).Item("名称") & "1.Checked = True" & vbCrLf)
                                RichTextBox1.AppendText("     Else" & vbCrLf)
                                RichTextBox1.AppendText("        " & Das.Tables(0).Rows(i).Item("名称") & "0.Checked = True" & vbCrLf)
                                RichTextBox1.AppendText("     End If" & vbCrLf)
                            Case UCase("Recommend")
                                RichTextBox1.AppendText("     If tlb.Rows(0)(" & """" & Das.Tables(0).Rows(i).Item("名称") & """" & ") = 1 Then" & vbCrLf)
                                RichTextBox1.AppendText("        " & Das.Tables(0).Rows(i).Item("名称") & "1.Checked = True" & vbCrLf)
                                RichTextBox1.AppendText("     Else" & vbCrLf)
                                RichTextBox1.AppendText("        " & Das.Tables(0).Rows(i).Item("名称") & "0.Checked = True" & vbCrLf)
                                RichTextBox1.AppendText("     End If" & vbCrLf)
                            ' ClickNum, like ID, matches an empty case and generates no
                            ' assignment.
                            Case UCase("ClickNum")
                            Case UCase("Sex")
                                RichTextBox1.AppendText("     If tlb.Rows(0)(" & """" & Das.Tables(0).Rows(i).Item("名称") & """" & ") = 1 Then" & vbCrLf)
                                RichTextBox1.AppendText("        " & Das.Tables(0).Rows(i).Item("名称") & "1.Checked = True" & vbCrLf)
                                RichTextBox1.AppendText("     Else" & vbCrLf)
                                RichTextBox1.AppendText("        " & Das.Tables(0).Rows(i).Item("名称") & "0.Checked = True" & vbCrLf)
                                RichTextBox1.AppendText("     End If" & vbCrLf)
                            ' Every other ticked column sets the control's Value property from the
                            ' column's ToString, so a DBNull field shows as an empty string.
                            Case Else
                                RichTextBox1.AppendText("     " & Das.Tables(0).Rows(i).Item("名称") & ".Value = tlb.Rows(0)(" & """" & Das.Tables(0).Rows(i).Item("名称") & """" & ").ToString()            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                        End Select
                    End If
                Next
                ' After filling the controls, the generated code switches FormMultiView to the
                ' view named Edit. This line is emitted only on the found-row path.
                RichTextBox1.AppendText("     FormMultiView.SetActiveView(Edit)" & vbCrLf)
                RichTextBox1.AppendText("End If" & vbCrLf)
                RichTextBox1.AppendText("" & vbCrLf)
            Case 4  'Delete
                RichTextBox1.Clear()
                RichTextBox1.AppendText("Dim SqlCommand As OleDbCommand = New OleDbCommand" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Connection = Conn()" & vbCrLf)
                ' The delete template reuses one command for two statements. First it reads
                ' NameStr through ExecuteScalar for the log line, then it swaps CommandText to the
                ' DELETE.
                RichTextBox1.AppendText("SqlCommand.CommandText =" & """" & "select NameStr from " & Me.ListBox1.Text & " where id=?" & """" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(" & """" & "@ID" & """" & ", GetRequest(" & """" & "ID" & """" & "))" & vbCrLf)
                RichTextBox1.AppendText("AddLog(" & """" & "删除" & """" & " & Convert.ToString(SqlCommand.ExecuteScalar()) & " & """" & " 信息!" & """" & ")" & vbCrLf)
                ' Only CommandText changes. The @ID parameter added earlier stays on the command
                ' and binds the DELETE's single ? marker.
                RichTextBox1.AppendText("SqlCommand.CommandText =" & """" & "Delete From " & Me.ListBox1.Text & " Where Id=?" & """" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.ExecuteNonQuery()" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Dispose" & vbCrLf)
                ' The redirect forwards Menu, SubMenu, Page, Classification, SubClassification and
                ' Brand from the current request back to the list page.
                RichTextBox1.AppendText("Response.Redirect(" & """" & "" & Me.ListBox1.Text & ".aspx?Menu=" & """" & " & GetRequest(" & """" & "Menu" & """" & ") & " & """" & "&SubMenu=" & """" & " & GetRequest(" & """" & "SubMenu" & """" & ") & " & """" & "&Page=" & """" & " & GetRequest(" & """" & "Page" & """" & ") & " & """" & "&Classification=" & """" & " & GetRequest(" & """" & "Classification" & """" & ") & " & """" & "&SubClassification=" & """" & " & GetRequest(" & """" & "SubClassification" & """" & ") & " & """" & "&Brand=" & """" & " & GetRequest(" & """" & "Brand" & """" & ")" & ", True)" & vbCrLf)
                RichTextBox1.AppendText("" & vbCrLf)
            Case 5  'Insert
                RichTextBox1.Clear()
                RichTextBox1.AppendText("Dim SqlCommand As OleDbCommand = New OleDbCommand" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Connection = Conn()" & vbCrLf)
                ' In this insert variant the SQL is appended piece by piece, and the closing quote
                ' of the literal is written only after the VALUES list closes.
                RichTextBox1.AppendText("SqlCommand.CommandText =" & """" & "Insert Into " & Me.ListBox1.Text & "(")
                For i = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(i).Item("选择") = True Then
                        RichTextBox1.AppendText(Das.Tables(0).Rows(i).Item("名称"))
                        ' A comma follows a column only when its row index is below the value
                        ' LastTicked(False) returns. Separators therefore come from that call
                        ' instead of from trimming a trailing comma.
                        If i < LastTicked(False) Then
                            RichTextBox1.AppendText(",")
                        End If
                    End If
                Next
                RichTextBox1.AppendText(") VALUES (")
                ' The marker loop uses the same test, so column names and ? markers come out in
                ' equal number and order.
                For i = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(i).Item("选择") = True Then
                        RichTextBox1.AppendText("?")
                        If i < LastTicked(False) Then
                            RichTextBox1.AppendText(",")
                        End If
                    End If
                Next
                RichTextBox1.AppendText(")" & """" & vbCrLf)
                For i = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(i).Item("选择") = True Then
                        ' The same branch rules as template 1 apply to ID, CreatedDate and Date.
                        ' Integer, Decimal and other types instead read
                        ' GetRequest(<name>.UniqueID), which uses the control's UniqueID in the
                        ' generated page rather than a literal field name; Date columns still use
                        ' the literal name.
                        Select Case UCase(Das.Tables(0).Rows(i).Item("名称"))
                            Case UCase("ID")
                                RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(" & """" & "@" & Das.Tables(0).Rows(i).Item("名称") & """" & ", NewGuid())            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                            Case UCase("CreatedDate")
                                RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(" & """" & "@" & Das.Tables(0).Rows(i).Item("名称") & """" & ", OleDbType.Date).Value= Now.ToString            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                            Case Else
                                Select Case UCase(Das.Tables(0).Rows(i).Item("数据类型"))
                                    Case UCase("Date")
                                        RichTextBox1.AppendText("If GetRequest(" & """" & Das.Tables(0).Rows(i).Item("名称") & """" & ") <> " & """" & """" & " Then" & vbCrLf)

                                        RichTextBox1.AppendText("    SqlCommand.Parameters.Add(" & """" & "@" & Das.Tables(0).Rows(i).Item("名称") & """" & ",OleDbType.Date).Value= CDate( GetRequest(" & """" & Das.Tables(0).Rows(i).Item("名称") & """" & "))            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                                        RichTextBox1.AppendText("Else" & vbCrLf)
                                        RichTextBox1.AppendText("    SqlCommand.Parameters.Add(" & """" & "@" & Das.Tables(0).Rows(i).Item("名称") & """" & ",OleDbType.Date).Value= DBNull.Value            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                                        RichTextBox1.AppendText("End If" & vbCrLf)
                                    Case UCase("Integer")
                                        RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(" & """" & "@" & Das.Tables(0).Rows(i).Item("名称") & """" & ", Val(" & "GetRequest(" & Das.Tables(0).Rows(i).Item("名称") & ".UniqueID)))            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                                    Case UCase("Decimal")
                                        RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(" & """" & "@" & Das.Tables(0).Rows(i).Item("名称") & """" & ", Val(" & "GetRequest(" & Das.Tables(0).Rows(i).Item("名称") & ".UniqueID)))            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                                    Case Else
                                        RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(" & """" & "@" & Das.Tables(0).Rows(i).Item("名称") & """" & ", " & "GetRequest(" & Das.Tables(0).Rows(i).Item("名称") & ".UniqueID))            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                                End Select
                        End Select
                    End If
                Next
                RichTextBox1.AppendText("SqlCommand.ExecuteNonQuery()" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Dispose" & vbCrLf)
                ' Instead of redirecting, the generated insert calls MessgBox with a success text
                ' and a return URL carrying Classification, SubClassification, Menu, SubMenu and
                ' Page.
                RichTextBox1.AppendText(" MessgBox(" & """" & "新增成功!" & """" & ", " & """" & "" & Me.ListBox1.Text & ".aspx?Classification=" & """" & " & GetRequest(" & """" & "Classification" & """" & ")" & "&" & """" & "&SubClassification=" & """" & " & GetRequest(" & """" & "SubClassification" & """" & ")" & "&" & """" & "&Menu=" & """" & " & GetRequest(" & """" & "Menu" & """" & ")" & "&" & """" & "&SubMenu=" & """" & " & GetRequest(" & """" & "SubMenu" & """" & ")" & "&" & """" & "&Page=" & """" & " & GetRequest(" & """" & "Page" & """" & ")" & ")" & vbCrLf)
                RichTextBox1.AppendText("" & vbCrLf)
            Case 6  'Save Update
                RichTextBox1.Clear()
                RichTextBox1.AppendText("Dim SqlCommand As OleDbCommand = New OleDbCommand" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Connection = Conn()" & vbCrLf)
                ' This update variant streams "UPDATE <table> SET " and then each ticked non-ID
                ' column as name=?. Commas are placed by comparing the row index with
                ' LastTicked(True), whereas the insert variant passes False.
                RichTextBox1.AppendText("SqlCommand.CommandText =" & """" & "UPDATE " & Me.ListBox1.Text & " SET ")
                For i = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(i).Item("选择") = True And UCase(Das.Tables(0).Rows(i).Item("名称")) <> UCase("ID") Then
                        RichTextBox1.AppendText(Das.Tables(0).Rows(i).Item("名称") & "=?")
                        If i < LastTicked(True) Then
                            RichTextBox1.AppendText(",")
                        End If
                    End If
                Next
                ' Closes the SQL literal with the WHERE marker. @ID is bound after the loop to
                ' match it.
                RichTextBox1.AppendText(" where id=?" & """" & vbCrLf)
                For i = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(i).Item("选择") = True Then
                        Select Case UCase(Das.Tables(0).Rows(i).Item("名称"))
                            ' ID emits nothing here, so the SET markers and the parameter lines
                            ' stay aligned.
                            Case UCase("ID")
                            Case UCase("CreatedDate")
                                RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(" & """" & "@" & Das.Tables(0).Rows(i).Item("名称") & """" & ", OleDbType.Date).Value= Now.ToString            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                            Case Else
                                Select Case UCase(Das.Tables(0).Rows(i).Item("数据类型"))
                                    Case UCase("Date")
                                        RichTextBox1.AppendText("If GetRequest(" & """" & Das.Tables(0).Rows(i).Item("名称") & """" & ") <> " & """" & """" & " Then" & vbCrLf)

                                        RichTextBox1.AppendText("    SqlCommand.Parameters.Add(" & """" & "@" & Das.Tables(0).Rows(i).Item("名称") & """" & ",OleDbType.Date).Value= CDate( GetRequest(" & """" & Das.Tables(0).Rows(i).Item("名称") & """" & "))            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                                        RichTextBox1.AppendText("Else" & vbCrLf)
                                        RichTextBox1.AppendText("    SqlCommand.Parameters.Add(" & """" & "@" & Das.Tables(0).Rows(i).Item("名称") & """" & ",OleDbType.Date).Value= DBNull.Value            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                                        RichTextBox1.AppendText("End If" & vbCrLf)
                                    Case UCase("Integer")
                                        ' Integer, Decimal and other non-date values read
                                        ' GetRequest(<name>.UniqueID()) in the generated code,
                                        ' while Date columns keep the literal name.
                                        RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(" & """" & "@" & Das.Tables(0).Rows(i).Item("名称") & """" & ", Val(" & "GetRequest(" & Das.Tables(0).Rows(i).Item("名称") & ".UniqueID())))            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                                    Case UCase("Decimal")
                                        RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(" & """" & "@" & Das.Tables(0).Rows(i).Item("名称") & """" & ", Val(" & "GetRequest(" & Das.Tables(0).Rows(i).Item("名称") & ".UniqueID())))            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                                    Case Else
                                        RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(" & """" & "@" & Das.Tables(0).Rows(i).Item("名称") & """" & ", " & "GetRequest(" & Das.Tables(0).Rows(i).Item("名称") & ".UniqueID()))            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                                End Select
                        End Select
                    End If
                Next
                ' Bound last so it lines up with the ? after "where id=".
                RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(" & """" & "@ID" & """" & ", GetRequest(" & """" & "ID" & """" & "))" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.ExecuteNonQuery()" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Dispose" & vbCrLf)
                ' Reports success through MessgBox with the same return URL parameters as the
                ' insert variant.
                RichTextBox1.AppendText(" MessgBox(" & """" & "保存成功" & """" & ", " & """" & "" & Me.ListBox1.Text & ".aspx?Classification=" & """" & " & GetRequest(" & """" & "Classification" & """" & ")" & "&" & """" & "&SubClassification=" & """" & " & GetRequest(" & """" & "SubClassification" & """" & ")" & "&" & """" & "&Menu=" & """" & " & GetRequest(" & """" & "Menu" & """" & ")" & "&" & """" & "&SubMenu=" & """" & " & GetRequest(" & """" & "SubMenu" & """" & ")" & "&" & """" & "&Page=" & """" & " & GetRequest(" & """" & "Page" & """" & ")" & ")" & vbCrLf)
                RichTextBox1.AppendText("" & vbCrLf)
            ' This second load template runs the same query and not-found message as template 3.
            ' Plain columns set the control's Text property instead of Value, and neither the view
            ' switch nor the commented line is emitted.
            Case 7                  '二次修改 Load
                RichTextBox1.Clear()
                RichTextBox1.AppendText("Dim SqlCommand As OleDbCommand = New OleDbCommand" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Connection = Conn()" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.CommandText =" & """" & "Select * From " & Me.ListBox1.Text & " Where Id=?" & """" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(" & """" & "@ID" & """" & ", GetRequest(" & """" & "ID" & """" & "))" & vbCrLf)
                RichTextBox1.AppendText("tlb = New DataTable" & vbCrLf)
                RichTextBox1.AppendText("Dim SqlAdapter As OleDbDataAdapter = New OleDbDataAdapter(SqlCommand)" & vbCrLf)
                RichTextBox1.AppendText("SqlAdapter.Fill(tlb)" & vbCrLf)
                RichTextBox1.AppendText("SqlAdapter.Dispose" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Dispose" & vbCrLf)
                RichTextBox1.AppendText("If tlb.Rows.Count <= 0 Then" & vbCrLf)
                RichTextBox1.AppendText("     MessgBox(" & """" & "没有找到相关信息!" & """" & ")" & vbCrLf)
                RichTextBox1.AppendText("Else" & vbCrLf)
                For i = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(i).Item("选择") = True Then
                        Select Case UCase(Das.Tables(0).Rows(i).Item("名称"))
                            Case UCase("ID")
                            Case UCase("State")
                                RichTextBox1.AppendText("     If tlb.Rows(0)(" & """" & Das.Tables(0).Rows(i).Item("名称") & """" & ") = 1 Then" & vbCrLf)
                                RichTextBox1.AppendText("        " & Das.Tables(0).Rows(i).Item("名称") & "1.Checked = True" & vbCrLf)
                                RichTextBox1.AppendText("     Else" & vbCrLf)
                                RichTextBox1.AppendText("        " & Das.Tables(0).Rows(i).Item("名称") & "0.Checked = True" & vbCrLf)
                                RichTextBox1.AppendText("     End If" & vbCrLf)
                            Case UCase("Recommend")
                                RichTextBox1.AppendText("     If tlb.Rows(0)(" & """" & Das.Tables(0).Rows(i).Item("名称") & """" & ") = 1 Then" & vbCrLf)
                                RichTextBox1.AppendText("        " & Das.Tables(0).Rows(i).Item("名称") & "1.Checked = True" & vbCrLf)
                                RichTextBox1.AppendText("     Else" & vbCrLf)
                                RichTextBox1.AppendText("        " & Das.Tables(0).Rows(i).Item("名称") & "0.Checked = True" & vbCrLf)
                                RichTextBox1.AppendText("     End If" & vbCrLf)
                            Case UCase("ClickNum")
                            Case UCase("Sex")
                                RichTextBox1.AppendText("     If tlb.Rows(0)(" & """" & Das.Tables(0).Rows(i).Item("名称") & """" & ") = 1 Then" & vbCrLf)
                                RichTextBox1.AppendText("        " & Das.Tables(0).Rows(i).Item("名称") & "1.Checked = True" & vbCrLf)
                                RichTextBox1.AppendText("     Else" & vbCrLf)
                                RichTextBox1.AppendText("        " & Das.Tables(0).Rows(i).Item("名称") & "0.Checked = True" & vbCrLf)
                                RichTextBox1.AppendText("     End If" & vbCrLf)
                            Case Else
                                ' Text rather than Value is assigned here, so the target controls
                                ' must expose a Text property.
                                RichTextBox1.AppendText("     " & Das.Tables(0).Rows(i).Item("名称") & ".Text = tlb.Rows(0)(" & """" & Das.Tables(0).Rows(i).Item("名称") & """" & ").ToString()            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                        End Select
                    End If
                Next
                RichTextBox1.AppendText("End If" & vbCrLf)
                RichTextBox1.AppendText("" & vbCrLf)
            ' Any Edit outside 0 to 7 leaves an empty box.
            Case Else
                RichTextBox1.Clear()
        End Select
    End Sub

End Class
