' Scrapes a match list from the page in WebBrowser_1 into the DataTable dt, shows it in
' DataGridView_1, scores each row and builds ordered text from the results. OnPageLoaded runs on
' each page load. It first steers the browser away from a page carrying the "20强" marker, then
' makes sure dt has its columns. After that it either parses another batch of rows or, once enough
' batches are in, finishes the grid. ParseMatch fills dt with one row per table fragment. The sort
' handlers, BuildOrderText and CopyOrderText then work on whatever the grid holds.
Imports System.Text.RegularExpressions
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the scraped rows; LoadMatchList shapes it and ParseMatch fills it. It is bound to
    ''' DataGridView_1, so grid cell indices match its column order.
    ''' </summary>
    Dim dt As New DataTable
    ''' <summary>
    ''' Counts the fragments handed to ParseMatch across all page loads, including fragments that
    ''' added no row, and nothing here resets it.
    ''' </summary>
    Dim loadedCount As Integer
    Dim isFinished As Boolean
    ''' <summary>
    ''' The empty Catch ends the handler silently on any exception, including a conversion failure
    ''' inside ParseMatch or a page with no html element.
    ''' </summary>
    Private Sub OnPageLoaded(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim html As String
            html = WebBrowser_1.Document.GetElementsByTagName("html")(0).InnerHtml
            If InStr(html, "20强") > 0 Then
                ' Clicks only the first "Next Page" link. The search below runs in the same call,
                ' so it can click a second link on the same document.
                For i = 0 To WebBrowser_1.Document.GetElementsByTagName("A").Count - 1
                    If WebBrowser_1.Document.GetElementsByTagName("A")(i).GetAttribute("alt") = "Next Page" Then
                        WebBrowser_1.Document.GetElementsByTagName("A")(i).InvokeMember("Click")
                        Exit For
                    End If
                Next

                For i = 0 To WebBrowser_1.Document.GetElementsByTagName("A").Count - 1
                    If WebBrowser_1.Document.GetElementsByTagName("A")(i).OuterText = "赛程赛果" Then
                        WebBrowser_1.Document.GetElementsByTagName("A")(i).InvokeMember("Click")
                        Exit Sub
                    End If
                Next
                Exit Sub
            End If
            ' Runs on every load; its column-count guard makes repeat calls do nothing.
            LoadMatchList()

            html = WebBrowser_1.Document.GetElementsByTagName("html")(0).InnerHtml
            If InStr(html, "<!--赛事列表-->") > 0 Then
                Dim listRegex As Regex
                listRegex = New Regex("<!--赛事列表-开始-->(.|[\r\n])*?<!--赛事列表-结束-->", RegexOptions.None)
                Dim listMatches As MatchCollection
                listMatches = listRegex.Matches(html)
                If listMatches.Count > 0 Then
                    ' Completion test: with 7 list blocks Int(7 / 2) is 3, so the finishing branch
                    ' runs once loadedCount reaches exactly 3.
                    If loadedCount = Int(listMatches.Count / 2) Then
                        Button_3.Enabled = False
                        RichTextBox_3.Text = "完成"
                        RichTextBox_2.Text = RichTextBox_2.Text & vbCrLf & "本次录入完成<<<<<<<<<<<<<<<<<<<<<<<<<<<<" & vbCrLf
                        If TextBox_3.Text <> String.Empty Then
                            Dim nextNumber As String
                            nextNumber = String.Empty
                            ' Keeps cell 9 of the last row whose issue number equals TextBox_3,
                            ' and leaves it empty if no row matches.
                            For i = 0 To DataGridView_1.Rows.Count - 1
                                If DataGridView_1.Rows.Item(i).Cells(0).Value = TextBox_3.Text Then
                                    nextNumber = DataGridView_1.Rows.Item(i).Cells(9).Value.ToString
                                End If
                            Next
                            RichTextBox_2.Text = RichTextBox_2.Text & "免庄分界线" & TextBox_4.Text & vbCrLf & "下期期号:" & TextBox_3.Text & vbCrLf & "下期开奖号:" & nextNumber
                        End If
                        ProgressBar_1.Value = ProgressBar_1.Maximum
                        Label_1.Text = "完成"
                        isFinished = True
                        ' Blank cells in column 9 become 0 so the score sum below can convert
                        ' every cell.
                        For i = 0 To DataGridView_1.Rows.Count - 1
                            If DataGridView_1.Rows.Item(i).Cells(9).FormattedValue = String.Empty Then
                                DataGridView_1.Rows.Item(i).Cells(9).Value = 0
                            End If
                        Next
                        For i = 0 To DataGridView_1.Rows.Count - 1
                            Dim score As Integer
                            ' Column 2 counts three times, column 8 twice and columns 3 to 7 once
                            ' each. With 2 in column 2, 1 in column 8 and zeros elsewhere the
                            ' score is 8. CInt rounds halves to the nearest even number.
                            score = CInt((Convert.ToDecimal(DataGridView_1.Rows(i).Cells(2).Value) * 3 + Convert.ToDecimal(DataGridView_1.Rows(i).Cells(3).Value) + Convert.ToDecimal(DataGridView_1.Rows(i).Cells(4).Value) + Convert.ToDecimal(DataGridView_1.Rows(i).Cells(5).Value) + Convert.ToDecimal(DataGridView_1.Rows(i).Cells(6).Value) + Convert.ToDecimal(DataGridView_1.Rows(i).Cells(7).Value) + Convert.ToDecimal(DataGridView_1.Rows(i).Cells(8).Value) * 2))
                            If score <> 0 AndAlso Convert.ToDecimal(DataGridView_1.Rows(i).Cells(1).Value) <> 0 Then
                                ' A score of 7 with 4 in cell 1 gives 1.75. A zero in cell 1 leaves
                                ' the cell blank, and the loop below makes it 0.
                                DataGridView_1.Rows(i).Cells(10).Value = Math.Round(score / Convert.ToDecimal(DataGridView_1.Rows(i).Cells(1).Value), 2)
                            End If
                        Next
                        For i = 0 To DataGridView_1.Rows.Count - 1
                            If DataGridView_1.Rows.Item(i).Cells(10).FormattedValue = String.Empty Then
                                DataGridView_1.Rows.Item(i).Cells(10).Value = 0
                            End If
                        Next
                        ' After finishing, clicks the link in the second browser whose text equals
                        ' the list marker.
                        For i = 0 To WebBrowser_2.Document.GetElementsByTagName("A").Count - 1
                            If WebBrowser_2.Document.GetElementsByTagName("A")(i).OuterText = "<!--赛事列表-->" Then
                                WebBrowser_2.Document.GetElementsByTagName("A")(i).InvokeMember("Click")
                                Exit For
                            End If
                        Next
                    Else
                        Dim rowRegex As Regex
                        ' Case-sensitive, so only uppercase TR tags match. Each match runs lazily
                        ' to the nearest closing tag.
                        rowRegex = New Regex("<TR>(.|[\r\n])*?</TR>", RegexOptions.None)
                        Dim rowMatches As MatchCollection
                        rowMatches = rowRegex.Matches(html)

                        Dim divRegex As Regex
                        ' Each match runs up to and consumes the next block's opening tag, so
                        ' matching resumes after it. This covers every other match_list block, and
                        ' the last block, with no opener after it, is never matched.
                        divRegex = New Regex("<DIV id=""match_list((.|[\r\n])*?)<DIV id=""match_list", RegexOptions.None)
                        Dim divMatches As MatchCollection
                        divMatches = divRegex.Matches(html)

                        For i = 0 To rowMatches.Count - 1
                            ParseMatch(rowMatches(i).Value)
                        Next
                        For i = 0 To divMatches.Count - 1
                            ParseMatch(divMatches(i).Value)
                        Next
                        ' Every fragment counts, even one that ParseMatch skipped for having fewer
                        ' than ten cells.
                        loadedCount = loadedCount + rowMatches.Count + divMatches.Count
                        DataGridView_1.DataSource = dt
                        ProgressBar_1.Maximum = listMatches.Count
                        ' With 10 list blocks and loadedCount 3, the value is 6 and the label
                        ' reads 60%. Str puts a leading space before a positive number. Setting
                        ' Value above Maximum throws, and the Catch ends the handler.
                        ProgressBar_1.Value = loadedCount * 2
                        Label_1.Text = "导入中" + Str(Math.Round(loadedCount * 2 / listMatches.Count, 3) * 100) + "%"
                    End If
                Else
                    RichTextBox_3.Text = "没找到本期开奖内容"
                End If
            End If
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Gives dt its columns on the first call: the issue number, nine numbers and the score.
    ''' </summary>
    Private Sub LoadMatchList()
        ' Eleven columns go in, indices 0 to 10, which the grid code reads by position.
        If dt.Columns.Count > 0 Then
            Exit Sub
        End If
        dt.Columns.Add("期号")
        For Each name As String In New String() {"基数", "预期分值兑彩金率", "回头率", "数据4", "数据5", "数据6", "数据7", "上期下注", "本期下注"}
            dt.Columns.Add(name, GetType(Decimal))
        Next
        dt.Columns.Add("总分", GetType(Decimal))
    End Sub

    ''' <summary>
    ''' Adds one dt row from the texts of a fragment's first ten cells, tags stripped; an empty
    ''' cell stays blank. A fragment with fewer cells adds nothing.
    ''' </summary>
    Private Sub ParseMatch(ByVal fragment As String)
        Dim cells As MatchCollection
        ' Group 1 holds a cell's inner text; IgnoreCase accepts td as well as TD.
        cells = New Regex("<TD[^>]*>((.|[\r\n])*?)</TD>", RegexOptions.IgnoreCase).Matches(fragment)
        If cells.Count < 10 Then
            Exit Sub
        End If
        Dim row As DataRow = dt.NewRow
        For i = 0 To 9
            ' Column 10 is never set here; the finishing branch of OnPageLoaded fills it. The text
            ' goes straight into Decimal columns, so non-numeric text in cells 1 to 9 throws.
            Dim text As String = Regex.Replace(cells(i).Groups(1).Value, "<[^>]*>", String.Empty).Trim
            If text <> String.Empty Then
                row(i) = text
            End If
        Next
        dt.Rows.Add(row)
    End Sub

    Private Sub OpenHomePage(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Process.Start("http://bbs.example/home")
    End Sub

    Private Sub SortByExpectedRate(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Sorts the bound data descending by the named column. BuildOrderText walks rows in
        ' display order, so it follows this order.
        DataGridView_1.Sort(DataGridView_1.Columns("预期分值兑彩金率"), System.ComponentModel.ListSortDirection.Descending)
    End Sub
    Private Sub SortByReturnRate(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DataGridView_1.Sort(DataGridView_1.Columns("回头率"), System.ComponentModel.ListSortDirection.Descending)
    End Sub
    Private Sub SortByLastBet(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DataGridView_1.Sort(DataGridView_1.Columns("上期下注"), System.ComponentModel.ListSortDirection.Descending)
    End Sub
    Private Sub SortByCurrentBet(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DataGridView_1.Sort(DataGridView_1.Columns("本期下注"), System.ComponentModel.ListSortDirection.Descending)
    End Sub
    ''' <summary>
    ''' Sorts Ar in place in ascending order using late-bound comparison and returns nothing. Each
    ''' pass moves the largest remaining item to the end, and a pass with no swap stops early. For
    ''' {3,1,2}, the first pass gives {1,2,3} and the second makes no swap.
    ''' </summary>
    Function BubbleSort(ByVal Ar As Array)
        Dim flag As Boolean
        For a = 1 To Ar.Length - 1
            flag = False
            For b = 0 To Ar.Length - 1 - a
                If Ar(b) > Ar(b + 1) Then
                    Dim strTmp
                    strTmp = Ar(b)
                    Ar(b) = Ar(b + 1)
                    Ar(b + 1) = strTmp
                    flag = True
                End If
            Next
            If flag = False Then
                Exit For
            End If
        Next
    End Function
    Private Sub BuildOrderText(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Writes three lines of issue numbers, in grid order, picked by comparing column 9 with
        ' TextBox_1. With 1000, the first line takes values at or above 1000, the second 800 to
        ' 1000, and the third 500 or less.
        RichTextBox_3.Text = "免庄顺序：" & TextBox_4.Text & "号开始免庄顺序为："
        Dim number As String
        For i = 0 To DataGridView_1.Rows.Count - 1
            number = 0
            ' A number cell compared with text converts the text to Double. Because number is
            ' reset to "0" each pass, the second test only drops rows whose issue number is "0".
            If DataGridView_1.Rows.Item(i).Cells(9).Value >= TextBox_1.Text AndAlso DataGridView_1.Rows.Item(i).Cells(0).Value <> number Then
                number = DataGridView_1.Rows.Item(i).Cells(0).Value
                RichTextBox_3.Text = RichTextBox_3.Text & "--" & number
            End If
        Next
        RichTextBox_3.Text = RichTextBox_3.Text & vbCrLf
        RichTextBox_3.Text = RichTextBox_3.Text & "免庄分界线" & TextBox_4.Text & "号免庄第一顺位："
        For i = 0 To DataGridView_1.Rows.Count - 1
            number = 0
            If DataGridView_1.Rows.Item(i).Cells(9).Value <= TextBox_1.Text And DataGridView_1.Rows.Item(i).Cells(9).Value >= (CDbl(TextBox_1.Text) - 200) AndAlso DataGridView_1.Rows.Item(i).Cells(0).Value <> number Then
                number = DataGridView_1.Rows.Item(i).Cells(0).Value
                RichTextBox_3.Text = RichTextBox_3.Text & "--" & number
            End If
        Next
        RichTextBox_3.Text = RichTextBox_3.Text & vbCrLf
        RichTextBox_3.Text = RichTextBox_3.Text & "免庄分界线" & TextBox_4.Text & "号免庄第二顺位："
        For i = 0 To DataGridView_1.Rows.Count - 1
            number = 0
            If DataGridView_1.Rows.Item(i).Cells(9).Value <= (CDbl(TextBox_1.Text) - 500) AndAlso DataGridView_1.Rows.Item(i).Cells(0).Value <> number Then
                number = DataGridView_1.Rows.Item(i).Cells(0).Value
                RichTextBox_3.Text = RichTextBox_3.Text & "--" & number
            End If
        Next
    End Sub
    Private Sub CopyOrderText(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' True keeps the text on the clipboard after the program exits; the message appears only
        ' if the text reads back unchanged.
        Clipboard.SetDataObject(RichTextBox_3.Text, True)
        If Clipboard.GetText = RichTextBox_3.Text Then
            MsgBox("本期下注已复制，交给小弟胡喷吧~~~~~~~~")
        End If
    End Sub
End Class
