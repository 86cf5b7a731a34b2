''' <summary>
''' The six generators, through Form1 as the program joins it: a table chosen, fields ticked,
''' 生成代码.
''' </summary>
Public Class GeneratorTests

    ''' <summary>
    ''' All Goods fields but Weight and Photo: ID, CreatedDate, a DATE, a MONEY, three INT pairs and
    ''' ClickNum. The tests below expect each of these to be handled its own way.
    ''' </summary>
    Private ReadOnly GoodsFields As String() = {"ID", "NameStr", "CreatedDate", "ShipDate", "Price", "State", "Recommend", "Sex", "ClickNum"}

    ''' <summary>
    ''' Edit 1 is the insert code, and each generator index gets a line of its own form. Hits, never
    ''' ticked, must not appear.
    ''' </summary>
    <Theory>
    <InlineData(0, "adapter.InsertCommand.CommandText =""Insert Into News(Title,Body) VALUES (@Title,@Body)""")>
    <InlineData(1, "Adodc1.Recordset![Body] = Body.Text   '")>
    <InlineData(2, "rs(""Title"")=request.Form(""Title"")    '")>
    <InlineData(3, "SqlCommand.CommandText =""Insert Into News(Title,Body) VALUES (?,?)""")>
    <InlineData(4, "SqlCommand.Parameters.AddWithValue(""@Title"", GetRequest(""Title""))            '")>
    <InlineData(5, "adapter.InsertCommand.CommandText = ""Insert Into News(Title,Body) VALUES (@Title,@Body)"";")>
    Public Sub EachGeneratorWritesItsCodeForTheTickedFields(ByVal generator As Integer, ByVal line As String)
        Using f = Form1Tests.Opened("News")
            Dim code As String = Form1Tests.Generate(f, generator, 1, "Title", "Body")
            Assert.Contains(line, code)
            Assert.DoesNotContain("Hits", code)
        End Using
    End Sub

    <Fact>
    Public Sub CommasStandBetweenTheTickedColumnsOnly()
        Using f = Form1Tests.Opened("News")
            ' The insert lists only the ticked columns with no comma left over. Generator 4 with
            ' edit 5 writes the same statement as with edit 1.
            Assert.Contains("""Insert Into News(Title,Body) VALUES (?,?)""", Form1Tests.Generate(f, 3, 1, "Title", "Body"))
            Assert.Contains("""Insert Into News(Title,Body) VALUES (?,?)""", Form1Tests.Generate(f, 4, 5, "Title", "Body"))
            ' ID is ticked but left out of SET and used only in the where clause, so no comma may
            ' follow Body.
            Assert.Contains("""UPDATE News SET Title=?,Body=? where id=?""", Form1Tests.Generate(f, 3, 2, "ID", "Title", "Body"))
            Assert.Contains("""UPDATE News SET Title=?,Body=? where id=?""", Form1Tests.Generate(f, 4, 2, "ID", "Title", "Body"))
            Assert.Contains("""UPDATE News SET Title=?,Body=? where id=?""", Form1Tests.Generate(f, 4, 6, "ID", "Title", "Body"))
            f.ListBox1.SelectedItem = "Notes"
            ' In Notes ID comes last, so the skipped column sits at the end rather than the start.
            ' The SET list still has no trailing comma.
            Assert.Contains("""UPDATE Notes SET Body=? where id=?""", Form1Tests.Generate(f, 3, 2, "Body", "ID"))
            Assert.Contains("""UPDATE Notes SET Body=? where id=?""", Form1Tests.Generate(f, 4, 6, "Body", "ID"))
        End Using
    End Sub

    <Fact>
    Public Sub WinFormDeleteCodeIsWhole()
        Using f = Form1Tests.Opened("News")
            ' Delete code is checked across line ends, so each statement must finish its line and
            ' the statements must follow in this order.
            Dim code As String = Form1Tests.Generate(f, 0, 4, "Title")
            Assert.Contains("Add操作记录(""删除"" & DataGridView1.Item(""名称"", i).Value & ""记录"")" & vbLf, code)
            Assert.Contains("MessageBoxIcon.Exclamation)" & vbLf & "    End Try" & vbLf & "    GC.Collect()", code)
            Assert.Contains(".DefaultView.Delete(i)" & vbLf & "        adapter.Update(das,""News"")" & vbLf, code)
            code = Form1Tests.Generate(f, 5, 4, "Title")
            ' The C# form joins with + and indexes with brackets, and it deletes by ID through the
            ' parameter @id.
            Assert.Contains("    Add操作记录(""删除"" + DataGridView1[""名称"", i].Value + ""记录"");", code)
            Assert.Contains("    adapter.DeleteCommand.CommandText = ""DELETE from News where ID =@id"";", code)
            Assert.Contains("catch (ApplicationException)", code)
            Assert.Contains(".DefaultView.Delete(i);" & vbLf & "    adapter.Update(das, ""News"");" & vbLf, code)
        End Using
    End Sub

    <Fact>
    Public Sub WinFormUpdateBindsTheChosenRowsIdLast()
        Using f = Form1Tests.Opened("News")
            Dim code As String = Form1Tests.Generate(f, 0, 2, "Title", "Body")
            ' Update code starts from the first selected row's index.
            Assert.StartsWith("Dim i As Integer = DataGridView1.SelectedRows.Item(0).Index   '当前选行", code)
            ' @id is added after all ticked fields, matching its place at the end of the command;
            ' OleDb binds parameters by position, not by name.
            Assert.Contains("""Body"")     '" & vbLf & "adapter.UpdateCommand.Parameters.AddWithValue(""@id"", DataGridView1.Item(""id"", i).Value)" & vbLf & "adapter.UpdateCommand.CommandText =""UPDATE News SET Title=@Title,Body=@Body where id=@id""", code)
        End Using
    End Sub

    <Fact>
    Public Sub CsharpWinFormUpdatesAndLoadsInCsharp()
        Using f = Form1Tests.Opened("News")
            f.DataGridView1.Rows(1).Cells("功能说明").Value = "标题"
            Dim code As String = Form1Tests.Generate(f, 5, 2, "Title", "Body")
            Assert.StartsWith("int i = DataGridView1.SelectedRows[0].Index;", code)
            ' The Title parameter carries the type and length from the grid, VarWChar and 50, and
            ' its note after //.
            Assert.Contains("adapter.UpdateCommand.Parameters.Add(""@Title"", OleDbType.VarWChar, 50, ""Title"");     //标题", code)
            Assert.Contains("""Body"");     //" & vbLf & "adapter.UpdateCommand.Parameters.AddWithValue(""@id"", DataGridView1[""id"", i].Value);" & vbLf, code)
            Assert.Contains("adapter.UpdateCommand.CommandText = ""UPDATE News SET Title=@Title,Body=@Body where id=@id"";", code)
            Assert.Contains("das.Tables[""News""].DefaultView[i][""Body""] = Body.Text;", code)
            Assert.Contains("adapter.Update(das, ""News"");", code)
            ' Edit 3 loads the ticked fields into their boxes; with only Title ticked, Body must
            ' not appear.
            code = Form1Tests.Generate(f, 5, 3, "Title")
            Assert.Contains("    Title.Text = das.Tables[""News""].DefaultView[i][""Title""].ToString();   //标题", code)
            Assert.DoesNotContain("Body", code)
        End Using
    End Sub

    <Fact>
    Public Sub IdCreatedDateAndEachTypeTakeTheirOwnParameter()
        Using f = Form1Tests.Opened("Goods")
            ' Edit 1 is checked with generator 3 and edit 5 with generator 4, and both insert
            ' forms must treat each field alike.
            For Each edit As Integer In {1, 5}
                Dim code As String = Form1Tests.Generate(f, If(edit = 1, 3, 4), edit, GoodsFields)
                ' ID gets a new GUID rather than a request value.
                Assert.Contains("SqlCommand.Parameters.AddWithValue(""@ID"", NewGuid())", code)
                ' CreatedDate is filled from Now by its name. ShipDate, also of type Date, comes
                ' from the request only when not empty and is DBNull otherwise.
                Assert.Contains("SqlCommand.Parameters.AddWithValue(""@CreatedDate"", OleDbType.Date).Value= Now.ToString", code)
                Assert.Contains("If GetRequest(""ShipDate"") <> """" Then", code)
                Assert.Contains("    SqlCommand.Parameters.Add(""@ShipDate"",OleDbType.Date).Value= DBNull.Value", code)
                ' Edit 5 reads each box by its UniqueID. With name = Price.UniqueID, the Replace
                ' calls below turn it into State.UniqueID and NameStr.UniqueID.
                Dim name As String = If(edit = 1, """Price""", "Price.UniqueID")
                ' Decimal and Integer fields are wrapped in Val; text fields are passed as read.
                Assert.Contains("SqlCommand.Parameters.AddWithValue(""@Price"", Val(GetRequest(" & name & ")))", code)
                Assert.Contains("SqlCommand.Parameters.AddWithValue(""@State"", Val(GetRequest(" & name.Replace("Price", "State") & ")))", code)
                Assert.Contains("SqlCommand.Parameters.AddWithValue(""@NameStr"", GetRequest(" & name.Replace("Price", "NameStr") & "))", code)
            Next
            ' In the update ID is not new: it is read from the request. Its parameter is the last
            ' one added before the command runs, as the split at ExecuteNonQuery shows.
            Dim update As String = Form1Tests.Generate(f, 4, 2, GoodsFields)
            Assert.DoesNotContain("NewGuid", update)
            Assert.EndsWith("SqlCommand.Parameters.AddWithValue(""@ID"", GetRequest(""ID""))", update.Split({"SqlCommand.ExecuteNonQuery"}, StringSplitOptions.None)(0).TrimEnd())
        End Using
    End Sub

    <Fact>
    Public Sub LoadPairsStateRecommendAndSexAndPassesOverIdAndClickNum()
        Using f = Form1Tests.Opened("Goods")
            For Each edit As Integer In {3, 7}
                Dim code As String = Form1Tests.Generate(f, If(edit = 3, 3, 4), edit, GoodsFields)
                For Each pair As String In {"State", "Recommend", "Sex"}
                    ' Each INT pair field becomes two option controls named with 1 and 0, the
                    ' first checked when the value is 1.
                    Assert.Contains("     If tlb.Rows(0)(""" & pair & """) = 1 Then", code)
                    Assert.Contains("        " & pair & "1.Checked = True", code)
                    Assert.Contains("        " & pair & "0.Checked = True", code)
                Next
                ' Edit 3 sets NameStr.Value and edit 7 sets NameStr.Text.
                Assert.Contains("     NameStr." & If(edit = 3, "Value", "Text") & " = tlb.Rows(0)(""NameStr"").ToString()", code)
                ' ClickNum and ID are passed over in loading, so no line touches ID's control.
                Assert.DoesNotContain("ClickNum", code)
                Assert.DoesNotContain("ID.", code)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub EditZeroLeavesTheBoxAndAnUnknownEditClearsIt()
        Using f = Form1Tests.Opened("News")
            Form1Tests.Generate(f, 0, 1, "Title")
            Dim code As String = f.RichTextBox1.Text
            For Each generator As String In {"VBWinNet_Code", "VB_Code", "ASP_Code", "CsharpAspNet_Code", "VBAspNet_Code", "CsharpWinNet_Code"}
                ' CallByName calls each generator with edit 0, which must leave the box as it was.
                CallByName(f, generator, CallType.Method, 0)
                Assert.Equal(code, f.RichTextBox1.Text)
            Next
            ' Generator 0 with edit 5 clears the box, as does generator 2 with edit 3 below.
            Assert.Equal("", Form1Tests.Generate(f, 0, 5, "Title"))
            Form1Tests.Generate(f, 0, 1, "Title")
            Assert.Equal("", Form1Tests.Generate(f, 2, 3, "Title"))
            For Each generator As String In {"VB_Code", "CsharpAspNet_Code", "VBAspNet_Code", "CsharpWinNet_Code"}
                ' The box is refilled each time so that clearing by edit 8 is visible.
                f.RichTextBox1.Text = code
                CallByName(f, generator, CallType.Method, 8)
                Assert.Equal("", f.RichTextBox1.Text)
            Next
        End Using
    End Sub

End Class
