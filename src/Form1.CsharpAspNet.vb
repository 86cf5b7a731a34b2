' Builds data-access code for the table named in ListBox1 and writes it as text into RichTextBox1,
' using the field list in Das.Tables(0), whose rows carry the columns 选择, 名称, 数据类型 and 功能说明.
' CsharpAspNet_Code picks one of four snippets by its Edit number: insert, update, load by id, or
' delete, and each one replaces the box's text. Only rows whose 选择 value is True become columns or
' parameters. They are emitted in table row order, so the SQL placeholders and the generated
' parameter lines match one to one. LastTicked finds the last ticked row so that column lists get
' commas between items but not after the last one.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Edit selects the snippet: 1 insert, 2 update, 3 load a record into form controls, 4 delete.
    ''' With 0 the box's current text stays as it is, and any other value empties it. Das.Tables(0)
    ''' and ListBox1 must be filled before the call, since every branch reads them without checks.
    ''' </summary>
    Public Sub CsharpAspNet_Code(ByVal Edit As Integer)
        Select Case Edit
            ' Nothing is written and nothing is cleared here, so an earlier snippet stays visible.
            Case 0

            Case 1
                '----------------------------------保存新增代码
                RichTextBox1.Clear()

                RichTextBox1.AppendText("Dim SqlCommand As OleDbCommand = New OleDbCommand;" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Connection = Conn();" & vbCrLf)
                ' The table name from ListBox1 is pasted into the SQL text as it is, and the
                ' column list opened here is closed by the VALUES part below.
                RichTextBox1.AppendText("SqlCommand.CommandText =""" & "Insert Into " & ListBox1.Text & "(")
                For i = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(i).Item("选择") = True Then
                        RichTextBox1.AppendText(Das.Tables(0).Rows(i).Item("名称"))
                        ' A comma goes after every ticked column except the last ticked one; with
                        ' rows A, B, C and only A and C ticked, LastTicked(False) is 2, so the
                        ' output is A,C. ID counts here, since an insert supplies it.
                        If i < LastTicked(False) Then
                            RichTextBox1.AppendText(",")
                        End If
                    End If
                Next
                RichTextBox1.AppendText(") VALUES (")
                For i = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(i).Item("选择") = True Then
                        ' One ? is written per ticked column, with the same comma rule, so the
                        ' number of placeholders equals the number of columns listed above.
                        RichTextBox1.AppendText("?")
                        If i < LastTicked(False) Then
                            RichTextBox1.AppendText(",")
                        End If
                    End If
                Next
                RichTextBox1.AppendText(")""" & vbCrLf)
                ' Parameter lines follow the same row order as the columns; OleDb binds ?
                ' placeholders by position, not by the @ name, so this order is what ties each
                ' value to its column.
                For i = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(i).Item("选择") = True Then
                        Select Case UCase(Das.Tables(0).Rows(i).Item("名称"))
                            Case UCase("ID")
                                ' A ticked ID column gets a fresh value from NewGuid() instead of
                                ' request input; the test uses UCase on both sides, so id or Id
                                ' match too.
                                RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(""@" & Das.Tables(0).Rows(i).Item("名称") & """, NewGuid());            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                            Case UCase("CreatedDate")
                                ' CreatedDate is filled with the current time, not with anything
                                ' from the request.
                                RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(""@" & Das.Tables(0).Rows(i).Item("名称") & """, OleDbType.Date).Value= Now.ToString ;           '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                            Case Else

                                ' Other columns are handled by their 数据类型 entry: Date, Integer and
                                ' Decimal get conversions, and anything else passes the request
                                ' string through unchanged.
                                Select Case UCase(Das.Tables(0).Rows(i).Item("数据类型"))
                                    Case UCase("Date")
                                        ' A Date column whose request value is empty gets DBNull
                                        ' instead of a CDate call, so a blank form field stores
                                        ' NULL.
                                        RichTextBox1.AppendText("If GetRequest(""" & Das.Tables(0).Rows(i).Item("名称") & """) <> """" Then" & vbCrLf)
                                        RichTextBox1.AppendText("    SqlCommand.Parameters.Add(""@" & Das.Tables(0).Rows(i).Item("名称") & """,OleDbType.Date).Value= CDate( GetRequest(""" & Das.Tables(0).Rows(i).Item("名称") & """));            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                                        RichTextBox1.AppendText("Else" & vbCrLf)
                                        RichTextBox1.AppendText("    SqlCommand.Parameters.Add(""@" & Das.Tables(0).Rows(i).Item("名称") & """,OleDbType.Date).Value= DBNull.Value;            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                                        RichTextBox1.AppendText("End If" & vbCrLf)
                                    Case UCase("Integer")
                                        ' Integer and Decimal both go through Val, so a blank or
                                        ' non-numeric request value becomes 0 instead of raising
                                        ' an error.
                                        RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(""@" & Das.Tables(0).Rows(i).Item("名称") & """, Val(GetRequest(""" & Das.Tables(0).Rows(i).Item("名称") & """)));            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                                    Case UCase("Decimal")
                                        RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(""@" & Das.Tables(0).Rows(i).Item("名称") & """, Val(GetRequest(""" & Das.Tables(0).Rows(i).Item("名称") & """)));            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                                    Case Else
                                        RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(""@" & Das.Tables(0).Rows(i).Item("名称") & """, GetRequest(""" & Das.Tables(0).Rows(i).Item("名称") & """));            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                                End Select

                        End Select

                    End If
                Next
                RichTextBox1.AppendText("SqlCommand.ExecuteNonQuery();" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Dispose;" & vbCrLf)
                ' The log text is fixed, and the redirect goes back to the page named after the
                ' table, carrying Classification, SubClassification and Page from the request.
                RichTextBox1.AppendText("AddLog(""新增"" & GetRequest(""NameStr"") & ""项目名称"");" & vbCrLf)
                RichTextBox1.AppendText("Response.Redirect(""" & ListBox1.Text & ".aspx?Classification="" & GetRequest(""Classification"")&""&SubClassification="" & GetRequest(""SubClassification"")&""&Page="" & GetRequest(""Page""), True);" & vbCrLf)
                RichTextBox1.AppendText("" & vbCrLf)
            Case 2
                ''''''修改数据保存
                RichTextBox1.Clear()
                RichTextBox1.AppendText("Dim SqlCommand As OleDbCommand = New OleDbCommand;" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Connection = Conn();" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.CommandText =""" & "UPDATE " & ListBox1.Text & " SET ")
                For i = 0 To Das.Tables(0).Rows.Count - 1
                    ' ID is left out of the SET list because it is the key in the WHERE clause.
                    ' LastTicked(True) skips ID too, so no trailing comma appears when ID is the
                    ' last ticked row. Example: ticked ID, Name and Price give Name=?,Price=?.
                    If Das.Tables(0).Rows(i).Item("选择") = True And UCase(Das.Tables(0).Rows(i).Item("名称")) <> UCase("ID") Then
                        RichTextBox1.AppendText(Das.Tables(0).Rows(i).Item("名称") & "=?")
                        If i < LastTicked(True) Then
                            RichTextBox1.AppendText(",")
                        End If
                    End If
                Next
                RichTextBox1.AppendText(" where id=?""" & vbCrLf)
                For i = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(i).Item("选择") = True Then
                        Select Case UCase(Das.Tables(0).Rows(i).Item("名称"))
                            ' This branch is empty on purpose: the ID parameter is added at the
                            ' end, after all SET values.
                            Case UCase("ID")
                            Case UCase("CreatedDate")
                                ' On update, CreatedDate is also set to the current time, the same
                                ' as on insert.
                                RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(""@" & Das.Tables(0).Rows(i).Item("名称") & """, OleDbType.Date).Value= Now.ToString;            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                            Case Else

                                Select Case UCase(Das.Tables(0).Rows(i).Item("数据类型"))
                                    Case UCase("Date")
                                        RichTextBox1.AppendText("If GetRequest(""" & Das.Tables(0).Rows(i).Item("名称") & """) <> """" Then" & vbCrLf)
                                        RichTextBox1.AppendText("    SqlCommand.Parameters.Add(""@" & Das.Tables(0).Rows(i).Item("名称") & """,OleDbType.Date).Value= CDate( GetRequest(""" & Das.Tables(0).Rows(i).Item("名称") & """));            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                                        RichTextBox1.AppendText("Else" & vbCrLf)
                                        RichTextBox1.AppendText("    SqlCommand.Parameters.Add(""@" & Das.Tables(0).Rows(i).Item("名称") & """,OleDbType.Date).Value= DBNull.Value;            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                                        RichTextBox1.AppendText("End If" & vbCrLf)
                                    Case UCase("Integer")
                                        RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(""@" & Das.Tables(0).Rows(i).Item("名称") & """, Val(GetRequest(""" & Das.Tables(0).Rows(i).Item("名称") & """)));            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                                    Case UCase("Decimal")
                                        RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(""@" & Das.Tables(0).Rows(i).Item("名称") & """, Val(GetRequest(""" & Das.Tables(0).Rows(i).Item("名称") & """)));            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                                    Case Else
                                        RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(""@" & Das.Tables(0).Rows(i).Item("名称") & """, GetRequest(""" & Das.Tables(0).Rows(i).Item("名称") & """));            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)
                                End Select
                        End Select
                    End If
                Next
                ' This line comes last so it binds to the final ? in where id=?; moving it earlier
                ' would shift every value onto the wrong column.
                RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(""@ID"", GetRequest(""ID""));" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.ExecuteNonQuery();" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Dispose" & vbCrLf)
                RichTextBox1.AppendText("AddLog(""保存"" & GetRequest(""NameStr"") & ""项目名称"");" & vbCrLf)
                ' After saving, the generated page reports success through a script placed in Msg,
                ' and the MessgBox line after it is emitted as a comment.
                RichTextBox1.AppendText("Msg = ""<script language=javascript>alert('保存成功!');EditClose('Ref');</script>"";" & vbCrLf)
                RichTextBox1.AppendText("' MessgBox(""保存成功"", """ & ListBox1.Text & ".aspx"");" & vbCrLf)
                RichTextBox1.AppendText("" & vbCrLf)
            Case 3
                ''''修改数据加载
                RichTextBox1.Clear()
                RichTextBox1.AppendText("Dim SqlCommand As OleDbCommand = New OleDbCommand;" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Connection = Conn();" & vbCrLf)
                ' The whole row is read by Id into tlb. When no row comes back, a message is shown
                ' and the field assignments are skipped.
                RichTextBox1.AppendText("SqlCommand.CommandText =""Select * From " & ListBox1.Text & " Where Id=?""" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(""@ID"", GetRequest(""ID""));" & vbCrLf)
                RichTextBox1.AppendText("tlb = New DataTable;" & vbCrLf)
                RichTextBox1.AppendText("Dim SqlAdapter As OleDbDataAdapter = New OleDbDataAdapter(SqlCommand);" & vbCrLf)
                RichTextBox1.AppendText("SqlAdapter.Fill(tlb);" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Dispose" & vbCrLf)
                RichTextBox1.AppendText("If tlb.Rows.Count <= 0 Then" & vbCrLf)
                RichTextBox1.AppendText("     MessgBox(""没有找到相关信息!"");" & vbCrLf)
                RichTextBox1.AppendText("'     FormMultiView.SetActiveView(Main);" & vbCrLf)
                RichTextBox1.AppendText("Else" & vbCrLf)
                For i = 0 To Das.Tables(0).Rows.Count - 1
                    If Das.Tables(0).Rows(i).Item("选择") = True Then
                        Select Case UCase(Das.Tables(0).Rows(i).Item("名称"))
                            Case UCase("ID")
                            ' State, Recommend and Sex each map to a pair of controls with the
                            ' suffixes 1 and 0. For a field State with value 1, the code sets
                            ' State1.Checked; for any other value, it sets State0.Checked.
                            Case UCase("State")
                                RichTextBox1.AppendText("     If tlb.Rows(0)(""" & Das.Tables(0).Rows(i).Item("名称") & """) = 1 Then;" & vbCrLf)
                                RichTextBox1.AppendText("        " & Das.Tables(0).Rows(i).Item("名称") & "1.Checked = True;" & vbCrLf)
                                RichTextBox1.AppendText("     Else" & vbCrLf)
                                RichTextBox1.AppendText("        " & Das.Tables(0).Rows(i).Item("名称") & "0.Checked = True;" & vbCrLf)
                                RichTextBox1.AppendText("     End If" & vbCrLf)
                            Case UCase("Recommend")
                                RichTextBox1.AppendText("     If tlb.Rows(0)(""" & Das.Tables(0).Rows(i).Item("名称") & """) = 1 Then;" & vbCrLf)
                                RichTextBox1.AppendText("        " & Das.Tables(0).Rows(i).Item("名称") & "1.Checked = True;" & vbCrLf)
                                RichTextBox1.AppendText("     Else" & vbCrLf)
                                RichTextBox1.AppendText("        " & Das.Tables(0).Rows(i).Item("名称") & "0.Checked = True;" & vbCrLf)
                                RichTextBox1.AppendText("     End If" & vbCrLf)
                            ' ClickNum and ID produce no line, so they are never written to a
                            ' control.
                            Case UCase("ClickNum")
                            Case UCase("Sex")
                                RichTextBox1.AppendText("     If tlb.Rows(0)(""" & Das.Tables(0).Rows(i).Item("名称") & """) = 1 Then;" & vbCrLf)
                                RichTextBox1.AppendText("        " & Das.Tables(0).Rows(i).Item("名称") & "1.Checked = True;" & vbCrLf)
                                RichTextBox1.AppendText("     Else" & vbCrLf)
                                RichTextBox1.AppendText("        " & Das.Tables(0).Rows(i).Item("名称") & "0.Checked = True;" & vbCrLf)
                                RichTextBox1.AppendText("     End If" & vbCrLf)
                            Case Else
                                ' Every other ticked field is copied as text into the Value of a
                                ' control with the same name as the column.
                                RichTextBox1.AppendText("     " & Das.Tables(0).Rows(i).Item("名称") & ".Value = tlb.Rows(0)(""" & Das.Tables(0).Rows(i).Item("名称") & """).ToString();            '" & Das.Tables(0).Rows(i).Item("功能说明") & "" & vbCrLf)

                        End Select

                    End If
                Next
                ' Switching to the Edit view happens only when a row was found, inside the Else
                ' branch.
                RichTextBox1.AppendText("     FormMultiView.SetActiveView(Edit);" & vbCrLf)
                RichTextBox1.AppendText("End If;" & vbCrLf)
                RichTextBox1.AppendText("" & vbCrLf)
            Case 4
                RichTextBox1.Clear()
                RichTextBox1.AppendText("Dim SqlCommand As OleDbCommand = New OleDbCommand;" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Connection = Conn();" & vbCrLf)
                ' NameStr is read first so the log entry can name the record before it is deleted;
                ' ExecuteScalar must run before the delete.
                RichTextBox1.AppendText("SqlCommand.CommandText =""select NameStr from " & ListBox1.Text & " where id=?""" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Parameters.AddWithValue(""@ID"", GetRequest(""ID""));" & vbCrLf)
                RichTextBox1.AppendText("AddLog(""删除"" & Convert.ToString(SqlCommand.ExecuteScalar()) & "" 信息!"")" & vbCrLf)
                ' The same command is reused: only CommandText changes, and the @ID parameter
                ' added above stays attached, so the Delete's single ? gets the same ID.
                RichTextBox1.AppendText("SqlCommand.CommandText =""Delete From " & ListBox1.Text & " Where Id=?""" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.ExecuteNonQuery();" & vbCrLf)
                RichTextBox1.AppendText("SqlCommand.Dispose" & vbCrLf)
                ' This redirects back to the list page, keeping the menu, paging and filter values
                ' from the request.
                RichTextBox1.AppendText("Response.Redirect(""" & ListBox1.Text & ".aspx?Menu="" & GetRequest(""Menu"") & ""&SubMenu="" & GetRequest(""SubMenu"") & ""&Page="" & GetRequest(""Page"") & ""&Classification="" & GetRequest(""Classification"") & ""&SubClassification="" & GetRequest(""SubClassification"") & ""&Brand="" & GetRequest(""Brand""), True)" & vbCrLf)
                RichTextBox1.AppendText("" & vbCrLf)
            Case Else
                ' Unknown Edit values leave the box empty.
                RichTextBox1.Clear()
        End Select

    End Sub

    ''' <summary>
    ''' The index of the last ticked row of Das.Tables(0), or -1; with NoID, a row named ID is passed
    ''' over. A comma follows each ticked column that comes before it.
    ''' </summary>
    Private Function LastTicked(ByVal NoID As Boolean) As Integer
        ' A result of -1 means no row qualifies; no index i satisfies i < -1, so callers then emit
        ' no commas at all.
        LastTicked = -1
        For i As Integer = 0 To Das.Tables(0).Rows.Count - 1
            ' The condition uses And, so both sides are evaluated. With NoID False, the Not(...)
            ' part is always True and every ticked row counts; with NoID True, a ticked ID row is
            ' ignored. Example: ticked rows 1 (Name) and 3 (ID) give 3 for False and 1 for True.
            If Das.Tables(0).Rows(i).Item("选择") = True And Not (NoID And UCase(Das.Tables(0).Rows(i).Item("名称")) = UCase("ID")) Then LastTicked = i
        Next
    End Function
End Class
