Imports System.IO

''' <summary>One test a job, each through the control or event that the window wires to it.</summary>
Public Class JobTests
    Public Shared Sub FillStats(form As Form1, matches As String, power As String)
        form.TextBox10.Text = "甲"
        form.TextBox2.Text = matches
        form.TextBox1.Text = "5"
        For Each box In {form.TextBox3, form.TextBox4, form.TextBox5, form.TextBox6, form.TextBox7}
            box.Text = "2"
        Next
        form.TextBox8.Text = "3"
        form.TextBox320.Text = "4"
        form.txtzhanlingzhi.Text = power
    End Sub

    ''' <summary>Rows in dt_data shown in DataGridView1, as getNewData leaves them.</summary>
    Public Shared Sub ShowRows(form As Form1, ParamArray rows()() As Object)
        Dim data As DataTable = Table(form, "dt_data")
        For Each row In rows
            data.Rows.Add(row)
        Next
        form.DataGridView1.DataSource = data
    End Sub

    Public Shared Sub ShowMatches(form As Form1, ParamArray rows() As String)
        Run(form, "LoadMatchList")
        For Each row In rows
            Run(form, "ParseMatch", "<TR>" & String.Join("", row.Split(" "c).Select(Function(c) "<TD>" & c & "</TD>")) & "</TR>")
        Next
        form.DataGridView_1.DataSource = Table(form, "dt")
        form.TabControl1.SelectedTab = form.TabPage8
    End Sub

    Public Shared Function Lines(box As RichTextBox) As String()
        Return box.Text.Replace(vbCr, "").Split(vbLf(0))
    End Function

    <Fact>
    Public Sub StartShowsEveryPageAndLoadsTheDataPage()
        WithForm(Sub(form)
                     Assert.Equal(4, form.TabControl1.TabCount)
                     Assert.Equal("取消", form.Button3.Text)
                     Assert.Equal("攻防:" & vbTab & "生命:" & vbTab & "魔抗:" & vbTab & "生命:" & vbTab & "阻挡:" & vbTab, form.lb_note.Text)
                     Dim data As DataTable = Table(form, "dt_data")
                     Assert.Equal(11, data.Columns.Count)
                     Assert.Equal(GetType(Double), data.Columns(10).DataType)
                 End Sub)
    End Sub

    <Fact>
    Public Sub StatsButtonWritesTheReport()
        WithForm(Sub(form)
                     FillStats(form, "30", "1500")
                     form.Button1.PerformClick()
                     Assert.Equal({"----甲的英雄数据统计 1500战斗力----中级勇士------------------------------英雄个性：中级勇士------------------------------",
                                   "●甲的英雄难度为： 1.1------（难度级别：困难",
                                   "●甲的英雄胜率为： 26.667------（胜率等级：较强",
                                   "●甲的英雄战术为：生存流", "------"}, Lines(form.RichTextBox1))
                     Assert.Equal(1, MessageBoxes)
                 End Sub)
    End Sub

    <Fact>
    Public Sub CopyButtonsPutTheirTextOnTheClipboard()
        WithForm(Sub(form)
                     form.RichTextBox1.Text = "report"
                     form.Button4.PerformClick()
                     Assert.Equal("report", Clipboard.GetText())
                     form.TabControl1.SelectedTab = form.TabPage8
                     form.RichTextBox_3.Text = "order"
                     form.Button_6.PerformClick()
                     Assert.Equal("order", Clipboard.GetText())
                     Assert.Equal(2, MessageBoxes)
                 End Sub)
    End Sub

    <Fact>
    Public Sub GridReportNamesHighestAndLowestAndTheAverages()
        WithForm(Sub(form)
                     ShowRows(form, New Object() {"甲", 5, 0, 0, 0, 0, 0, 0, 0, 3, 1.5},
                                    New Object() {"乙", 9, 0, 0, 0, 0, 0, 0, 0, 0, 2.5},
                                    New Object() {"丙", 2, 0, 0, 0, 0, 0, 0, 0, 7, 0.5})
                     form.ComboBox1.Text = "英雄"
                     form.查看手腕耐久ToolStripMenuItem.PerformClick()
                     Dim a = Function(key As Integer) StringTable.GetText(key)
                     Assert.Equal(a(-1465097302) & "英雄" & a(-1465094879) & "乙" & a(-1465094850) & "丙" &
                                  a(-1465097713) & "英雄" & a(-1465094823) & "丙" & a(-1465094800) & "甲" &
                                  a(-1465097713) & "英雄" & a(-1465094771) & "乙" & a(-1465094738) & "丙" & a(-1465096365) &
                                  a(-1465097713) & "英雄" & a(-1465094709) & "NaN" & a(-1465094664) & "NaN" & a(-1465095135) & "NaN" & a(-1465095102) & "0",
                                  form.RichTextBox1.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub ExportWritesHeadersAndCellsToTheWorkbook()
        WithForm(Sub(form)
                     Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName
                     ShowRows(form, New Object() {"甲", 1, 2, 3, 4, 5, 6, 7, 8, 9, 1.5})
                     form.导出ToolStripMenuItem.PerformClick()
                     Dim sheet = File.ReadAllLines("workspace.txt")
                     Assert.Equal("名称	攻	防	生命	魔抗	速度	射程	阻挡	cost	再部署	总分", sheet(0))
                     Assert.Equal("甲	1	2	3	4	5	6	7	8	9	1.5", sheet(1))
                 End Sub)
    End Sub

    <Fact>
    Public Sub RecordBecomesARowOfTheGrid()
        WithForm(Sub(form)
                     Run(form, "AddRecord", "<tr iss-loader x></strong></h4>甲（ 12 3 4 5 6 7 8 9")
                     Run(form, "AddRecord", "<tr iss-loader x></strong></h4>甲（ 12 3 4 5 6 7 8 9")
                     Assert.Equal(1, Table(form, "dt_data").Rows.Count)
                     Assert.Equal(New Object() {"甲", 12, 3, 4, 5, 6, 7, 8, 9, DBNull.Value, DBNull.Value}, Table(form, "dt_data").Rows(0).ItemArray)
                 End Sub)
    End Sub

    <Fact>
    Public Sub LoginPageProgressMovesTheBarAndTheStatus()
        WithForm(Sub(form)
                     form.TabControl1.SelectedTab = form.TabPage6
                     GetType(WebBrowser).GetMethod("OnProgressChanged", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(form.WebBrowser1, {New WebBrowserProgressChangedEventArgs(5000, 10000)})
                     Assert.Equal(5000, form.ProgressBar1.Value)
                     Assert.Equal(StringTable.GetText(-1465090294) & "0.5" & StringTable.GetText(-1465090283), form.状态标签.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub MatchListFragmentsBecomeRows()
        WithForm(Sub(form)
                     Run(form, "LoadMatchList")
                     Run(form, "LoadMatchList")
                     Run(form, "ParseMatch", "<TR><TD><A href=""#"">2026001</A></TD><TD>1</TD><TD>2</TD><TD>3</TD><TD>4</TD><TD>5</TD>" & vbCrLf & "<TD>6</TD><TD>7</TD><TD>8</TD><TD></TD></TR>")
                     Run(form, "ParseMatch", "<TR><TD>2026002</TD><TD>1</TD><TD>2</TD><TD>3</TD><TD>4</TD><TD>5</TD><TD>6</TD><TD>7</TD><TD>8</TD></TR>")
                     Dim dt As DataTable = Table(form, "dt")
                     Assert.Equal(11, dt.Columns.Count)
                     Assert.Equal(1, dt.Rows.Count)
                     Assert.Equal(New Object() {"2026001", 1D, 2D, 3D, 4D, 5D, 6D, 7D, 8D, DBNull.Value, DBNull.Value}, dt.Rows(0).ItemArray)
                 End Sub)
    End Sub

    <Fact>
    Public Sub SortButtonsOrderTheMatchListByTheirColumn()
        WithForm(Sub(form)
                     ShowMatches(form, "A 1 10 1 0 0 0 0 1 1", "B 1 9 10 0 0 0 0 1 1", "C 1 1 1 0 0 0 0 10 9", "D 1 1 1 0 0 0 0 9 10")
                     For Each pair In {Tuple.Create(form.Button5, "A"), Tuple.Create(form.Button6, "B"), Tuple.Create(form.Button7, "C"), Tuple.Create(form.Button_4, "D")}
                         pair.Item1.PerformClick()
                         Assert.Equal(pair.Item2, form.DataGridView_1.Rows(0).Cells(0).Value)
                     Next
                 End Sub)
    End Sub

    <Fact>
    Public Sub OrderTextListsBothTiersAndLeavesTheGap()
        WithForm(Sub(form)
                     ShowMatches(form, "A 1 0 0 0 0 0 0 0 1200", "B 1 0 0 0 0 0 0 0 900", "C 1 0 0 0 0 0 0 0 600", "D 1 0 0 0 0 0 0 0 400")
                     form.TextBox_1.Text = "1000"
                     form.TextBox_4.Text = "7"
                     form.Button_5.PerformClick()
                     Assert.Equal({"免庄顺序：7号开始免庄顺序为：--A", "免庄分界线7号免庄第一顺位：--B", "免庄分界线7号免庄第二顺位：--D"}, Lines(form.RichTextBox_3))
                 End Sub)
    End Sub

    ''' <summary>These machines have no system browser, so the hand-over ends in Process.Start's error.</summary>
    <Fact>
    Public Sub HomeLinkHandsTheAddressToTheSystemBrowser()
        WithForm(Sub(form)
                     Dim click = Sub() GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(form.LinkLabel1, {New LinkLabelLinkClickedEventArgs(Nothing)})
                     Dim failure = Assert.Throws(Of Reflection.TargetInvocationException)(click)
                     Assert.IsType(Of ComponentModel.Win32Exception)(failure.InnerException)
                     Assert.Contains("OpenHomePage", failure.InnerException.StackTrace)
                 End Sub)
    End Sub

    <Fact>
    Public Sub MaxAndBubbleSort()
        WithForm(Sub(form)
                     Assert.Equal(9, form.Max(3, 9, 4))
                     Dim values() As Integer = {3, 1, 2}
                     form.BubbleSort(values)
                     Assert.Equal({1, 2, 3}, values)
                 End Sub)
    End Sub
End Class
