' Reads a player's career figures and match records from pages loaded in WebBrowser2 and
' WebBrowser3, fills text boxes and the dt_data grid with them, and turns the counts into a text
' summary. OnCareerPageLoaded copies table cells from the first paragraph of the career page into
' the count boxes. On the record-list page it instead fills txtzhanlingzhi from the page count,
' clicks the "末页" span and calls BeginRecordFetch. OnRecordsPageLoaded parses each record page it
' sees into dt_data through AddRecord and moves the step flags through StepByRowCount until the
' grid count reaches the page's trigger count. BuildStatsReport reads the boxes into the shared
' count fields and writes RichTextBox1, which CopyStatsReport puts on the clipboard.
Imports Microsoft.Office.Interop
Imports System.Text.RegularExpressions

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The nine counts read by BuildStatsReport. matchCount divides every per-match figure.
    ''' </summary>
    Private matchCount As Integer
    ''' <summary>
    ''' count1 to count8 come from TextBox1, TextBox3 to TextBox8 and TextBox320 in that order.
    ''' count1 and count7 together are the wins in winRate, and count8 is the one count left out of
    ''' the seven shares.
    ''' </summary>
    Private count1 As Integer
    Private count2 As Integer
    Private count3 As Integer
    Private count4 As Integer
    Private count5 As Integer
    Private count6 As Integer
    Private count7 As Integer
    Private count8 As Integer
    ''' <summary>
    ''' Read from txtzhanlingzhi; it picks the rank band and is printed in the summary's first line.
    ''' </summary>
    Private power As Integer
    ''' <summary>
    ''' StepByRowCount and StepByCounter clear one of these flags and set the next as counts grow.
    ''' BeginRecordFetch and the completion branch in OnRecordsPageLoaded clear them all.
    ''' </summary>
    Private step1 As Boolean
    Private step2 As Boolean
    Private step3 As Boolean
    Private step4 As Boolean
    Private step5 As Boolean
    Private step6 As Boolean
    Private step7 As Boolean
    Private step8 As Boolean
    Private step9 As Boolean
    Private step10 As Boolean
    Private step11 As Boolean
    ''' <summary>
    ''' In this file only BeginRecordFetch writes this, setting it to 0, and only StepByCounter
    ''' reads it.
    ''' </summary>
    Private stepCounter As Integer
    ''' <summary>
    ''' When True, BeginRecordFetch keeps the fetched records and only reports that they are done.
    ''' </summary>
    Private recordsFetched As Boolean

    ''' <summary>
    ''' Derives a weighted difficulty, a win rate and the largest of seven shares from the boxes,
    ''' maps each to a label through fixed bands, and writes the summary to RichTextBox1. Nothing in
    ''' this method enables Button1 again after a successful run.
    ''' </summary>
    Private Sub BuildStatsReport(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Disabled first; the Catch enables it again so that the numbers can be corrected.
            Me.Button1.Enabled = False
            Dim rate1, rate2, rate3, rate4, rate5, rate6, rate7 As Double
            ' These defaults remain whenever no Case below matches, so a value in a gap between
            ' bands keeps "中" or "无".
            Dim difficultyLevel As String = "中"
            Dim winLevel As String = "中"
            Dim tactic As String = "无"
            Dim rank As String = ""
            Dim maxRate As Integer
            Dim difficulty, winRate As Double
            ' CInt throws on empty or non-numeric text and rounds fractions. Any failure here
            ' skips the rest through the Catch, which says so.
            matchCount = CInt(Me.TextBox2.Text)
            count1 = CInt(Me.TextBox1.Text)
            count2 = CInt(Me.TextBox3.Text)
            count3 = CInt(Me.TextBox4.Text)
            count4 = CInt(Me.TextBox5.Text)
            count5 = CInt(Me.TextBox6.Text)
            count6 = CInt(Me.TextBox7.Text)
            count7 = CInt(Me.TextBox8.Text)
            count8 = CInt(Me.TextBox320.Text)
            ' An empty box counts as 0 and ranks "初级炮". Non-numeric text, such as the "系统已统计！"
            ' that OnCareerPageLoaded writes here, makes CInt throw, and the Catch ends the method before any
            ' summary is written.
            If Me.txtzhanlingzhi.Text = String.Empty Then
                power = 0
            Else
                power = CInt(Me.txtzhanlingzhi.Text)
            End If
            If matchCount < 30 Then
                MsgBox("少于30把对战数据统计不能完全反应英雄实力！")
            End If
            ' Weighted per-match score. For example, matchCount=30, count1=5, count2 to count6 at 2
            ' each, count7=3 and count8=4 give (15+10+6+2)/30 = 1.1, which is "困难". The division is
            ' floating point, so a matchCount of 0 gives Infinity or NaN here, not an exception.
            difficulty = (count1 * 3 + count2 + count3 + count4 + count5 + count6 + count7 * 2 + count8 * 0.5) / matchCount
            ' With the counts in the difficulty example, (5+3)/30*100 gives about 26.67, which
            ' falls in 25.01 To 35 and reads "较强". A matchCount of 0 gives Infinity, which lands
            ' in Is > 50, or NaN if there are no wins.
            winRate = (count1 + count7) / matchCount * 100
            ' Shares of the seven counts. count8 is left out, so the seven shares add up to 1. If all
            ' seven counts are 0, every share is NaN.
            rate1 = count1 / (count1 + count2 + count3 + count4 + count5 + count6 + count7)
            rate2 = count2 / (count1 + count2 + count3 + count4 + count5 + count6 + count7)
            rate3 = count3 / (count1 + count2 + count3 + count4 + count5 + count6 + count7)
            rate4 = count4 / (count1 + count2 + count3 + count4 + count5 + count6 + count7)
            rate5 = count5 / (count1 + count2 + count3 + count4 + count5 + count6 + count7)
            rate6 = count6 / (count1 + count2 + count3 + count4 + count5 + count6 + count7)
            rate7 = count7 / (count1 + count2 + count3 + count4 + count5 + count6 + count7)
            ' The bands are tested on the unrounded value and have gaps: 1.505 lies between 1.5
            ' and 1.51, and 2.205 between 2.2 and 2.209, so both keep the default "中". NaN matches
            ' no Case and also keeps "中". Infinity lands in Is > 4.5.
            Select Case difficulty
                Case Is < 1
                    difficultyLevel = "极难"
                Case 1 To 1.5
                    difficultyLevel = "困难"
                Case 1.51 To 2.2
                    difficultyLevel = "较难"
                Case 2.209 To 3
                    difficultyLevel = "中"
                Case 3.01 To 4.5
                    difficultyLevel = "简单"
                Case Is > 4.5
                    difficultyLevel = "极简单"
            End Select
            ' Gaps such as 25.005 or 35.005 match no Case, so winLevel keeps "中".
            Select Case winRate
                Case Is < 10
                    winLevel = "超强"
                Case 10 To 25
                    winLevel = "强"
                Case 25.01 To 35
                    winLevel = "较强"
                Case 35.01 To 50
                    winLevel = "中"
                Case Is > 50
                    winLevel = "弱"
            End Select
            ' Turns each share into per mille. With count1=5, count2 to count6 at 2 and count7=3
            ' the total is 18: rate1 is 5/18, about 0.2778, which rounds to 0.278 and becomes 278.
            ' rate7 becomes 167 and the others 111.
            rate1 = (Math.Round(rate1, 3) * 1000)
            rate2 = (Math.Round(rate2, 3) * 1000)
            rate3 = (Math.Round(rate3, 3) * 1000)
            rate4 = (Math.Round(rate4, 3) * 1000)
            rate5 = (Math.Round(rate5, 3) * 1000)
            rate6 = (Math.Round(rate6, 3) * 1000)
            rate7 = (Math.Round(rate7, 3) * 1000)
            maxRate = Max(CInt(rate1), CInt(rate2), CInt(rate3), CInt(rate4), CInt(rate5), CInt(rate6), CInt(rate7))
            ' The first share equal to maxRate wins, so on a tie the earlier count decides. In the
            ' example, 278 is rate1 and the tactic is "生存流". rate3 and rate7 both give "节奏流".
            If rate1 = maxRate Then
                tactic = "生存流"
            ElseIf rate2 = maxRate Then
                tactic = "发育偏后期"
            ElseIf rate3 = maxRate Then
                tactic = "节奏流"
            ElseIf rate4 = maxRate Then
                tactic = "强势期中流"
            ElseIf rate5 = maxRate Then
                tactic = "均衡型"
            ElseIf rate6 = maxRate Then
                tactic = "超鬼流"
            ElseIf rate7 = maxRate Then
                tactic = "节奏流"
            End If
            ' power is an Integer, so these bands leave no gaps. 1199 reads "初级炮", and 1850 falls
            ' in 1800 To 1999 and reads "初级炮灰".
            Select Case power
                Case Is < 1200
                    rank = "初级炮"
                Case 1200 To 1399
                    rank = "初级勇士"
                Case 1400 To 1599
                    rank = "中级勇士"
                Case 1600 To 1799
                    rank = "高级勇士"
                Case 1800 To 1999
                    rank = "初级炮灰"
                Case 2000 To 2199
                    rank = "中级炮灰"
                Case 2200 To 2399
                    rank = "高级炮灰"
                Case 2400 To 2599
                    rank = "大师炮灰"
                Case Is >= 2600
                    rank = "炮灰王者"
            End Select
            ' Rounding happens after the banding, so it changes only the printed figures. Str adds
            ' a leading space to a non-negative number, so 1.1 prints as " 1.1".
            difficulty = Math.Round(difficulty, 3)
            winRate = Math.Round(winRate, 3)
            ' The summary is rebuilt by appending to RichTextBox1.Text, so each run replaces
            ' whatever text was there before.
            Me.RichTextBox1.Text = "----" & Me.TextBox10.Text & "的英雄数据统计" & Str(power) & "战斗力----" & rank
            Me.RichTextBox1.Text = Me.RichTextBox1.Text & "------------------------------英雄个性：" & rank & "------------------------------"
            Me.RichTextBox1.Text = Me.RichTextBox1.Text & vbCrLf & "●" & Me.TextBox10.Text & "的英雄难度为：" & Str(difficulty) & "------（难度级别：" & difficultyLevel
            Me.RichTextBox1.Text = Me.RichTextBox1.Text & vbCrLf & "●" & Me.TextBox10.Text & "的英雄胜率为：" & Str(winRate) & "------（胜率等级：" & winLevel
            Me.RichTextBox1.Text = Me.RichTextBox1.Text & vbCrLf & "●" & Me.TextBox10.Text & "的英雄战术为：" & tactic
            Me.RichTextBox1.Text = Me.RichTextBox1.Text & vbCrLf & "------"
            ' Reached only when every step above succeeded; Button1 then stays disabled.
            MsgBox("统计完毕，请截取战斗力比例")
        Catch
            ' A Catch with no exception type takes any failure above, from the CInt calls through
            ' the text writes.
            Me.Button1.Enabled = True
            MsgBox("统计数据有误，请检查后重新统计")
        End Try
    End Sub

    ''' <summary>
    ''' Resets the fetch state when recordsFetched is False: it clears dt_data, zeroes stepCounter,
    ''' clears all eleven flags and enables Button2. Otherwise it only shows a message. It never
    ''' sets recordsFetched itself.
    ''' </summary>
    Private Sub BeginRecordFetch()
        Try
            If recordsFetched = False Then
                Me.Label16.Text = "正在获取" & Me.TextBox10.Text & "的全部战绩请稍后......"
                ' Clearing dt_data drops a previous player's rows, so the grid counts in
                ' OnRecordsPageLoaded start from this fetch.
                dt_data.Clear()
                stepCounter = 0
                '计数器清零模块
                step1 = False
                step2 = False
                step3 = False
                step4 = False
                step5 = False
                step6 = False
                step7 = False
                step8 = False
                step9 = False
                step10 = False
                step11 = False
                ' OnRecordsPageLoaded disables Button2 again once the grid count matches the
                ' trigger count.
                Me.Button2.Enabled = True
            Else
                MsgBox(Me.TextBox10.Text & "的全部战绩已获取，下一步计算战力即可")
            End If
        Catch '异常处理
        End Try
    End Sub

    ''' <summary>
    ''' Looks only at the first p element of WebBrowser2's page. The "对 局" and "对局记录" checks are
    ''' separate Ifs, so a paragraph containing both texts runs both branches in order.
    ''' </summary>
    Private Sub OnCareerPageLoaded(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim html As String
        ' Without this check, indexing (0) on an empty collection below would fail, and this
        ' handler has no Try.
        If Me.WebBrowser2.Document.GetElementsByTagName("p").Count = 0 Then Exit Sub
        html = Me.WebBrowser2.Document.GetElementsByTagName("p")(0).InnerHtml
        If InStr(html, "对 局") > 0 Then
            ' The fraction is taken of whatever Maximum is at the time. OnRecordsPageLoaded sets
            ' Maximum to its trigger count, so a later career load shows 30% of that.
            Me.ProgressBar1.Value = CInt(Me.ProgressBar1.Maximum * 0.3)
            Me.RichTextBox1.Text = "------正在获取" & Me.TextBox10.Text & "的个人生涯数据。------"
            Dim cells As MatchCollection
            ' Cells are taken by position, so indexes 9 to 18 depend on the page's table order.
            ' A page with fewer than 19 cells is left as it is.
            Dim cellRegex As New Regex("<td[^\>]+>(?!<)\s*([^\t\f]*?)\s*?(?=<)")
            cells = cellRegex.Matches(html)
            If cells.Count < 19 Then Exit Sub
            ' Only the angle brackets are stripped from each match before it goes into its box.
            ' Cell 9 feeds matchCount's box, cell 10 feeds TextBox320 (count8), and cells 12 to 18
            ' feed count1 to count7.
            Me.TextBox2.Text = Replace(Replace(cells(9).Value, ">", String.Empty), "<", String.Empty)
            Me.TextBox320.Text = Replace(Replace(cells(10).Value, ">", String.Empty), "<", String.Empty)
            Me.TextBox9.Text = Replace(Replace(cells(11).Value, ">", String.Empty), "<", String.Empty)
            Me.TextBox1.Text = Replace(Replace(cells(12).Value, ">", String.Empty), "<", String.Empty)
            Me.TextBox3.Text = Replace(Replace(cells(13).Value, ">", String.Empty), "<", String.Empty)
            Me.TextBox4.Text = Replace(Replace(cells(14).Value, ">", String.Empty), "<", String.Empty)
            Me.TextBox5.Text = Replace(Replace(cells(15).Value, ">", String.Empty), "<", String.Empty)
            Me.TextBox6.Text = Replace(Replace(cells(16).Value, ">", String.Empty), "<", String.Empty)
            Me.TextBox7.Text = Replace(Replace(cells(17).Value, ">", String.Empty), "<", String.Empty)
            Me.TextBox8.Text = Replace(Replace(cells(18).Value, ">", String.Empty), "<", String.Empty)
            Me.ProgressBar1.Value = CInt(Me.ProgressBar1.Maximum * 0.5)
            ' FinishLogin runs only when the career paragraph lacks "战斗力指数".
            If InStr(html, "战斗力指数") > 0 Then
                Me.txtzhanlingzhi.Text = "系统已统计！"
                Me.RichTextBox1.Text = "----正在获取" & Me.TextBox10.Text & "的英雄数据统计---战斗力----"
                Me.Button1.Enabled = False
            Else
                FinishLogin()
            End If
        End If
        ' The record-list branch works from the same first paragraph and reads it again below.
        If InStr(html, "对局记录") > 0 Then
            '查询最后的页码
            Me.ProgressBar1.Value = CInt(Me.ProgressBar1.Maximum * 0.9)
            Me.RichTextBox1.Text = "----正在获取" & Me.TextBox10.Text & "的英雄数据统计---战斗力----"
            html = Me.WebBrowser2.Document.GetElementsByTagName("p")(0).InnerHtml '页码信息
            Dim startText As String = "共"
            Dim endText As String = "页"
            ' txtzhanlingzhi receives GetMidStr's result for the markers 共 and 页, the same value
            ' tested at the end of this branch. BuildStatsReport later reads this box as power.
            Me.txtzhanlingzhi.Text = GetMidStr(html, startText, endText)
            Dim index As Integer
            ' GetElementsByTagName is queried again on each pass. Only the first span whose
            ' OuterText is exactly "末页" is clicked.
            For index = 0 To Me.WebBrowser2.Document.GetElementsByTagName("span").Count - 1
                If Me.WebBrowser2.Document.GetElementsByTagName("span")(index).OuterText = "末页" Then
                    Me.WebBrowser2.Document.GetElementsByTagName("span")(index).InvokeMember("Click")
                    Exit For
                End If
            Next
            ' BeginRecordFetch runs whether or not a "末页" span was found and clicked.
            BeginRecordFetch()
            ' An empty GetMidStr result skips the status text and leaves Button1 as it was.
            If GetMidStr(html, startText, endText) <> String.Empty Then
                Me.RichTextBox1.Text = "----正在获取" & Me.TextBox10.Text & "的战绩，已完成页！"
                Me.Button1.Enabled = False
            End If
        End If
    End Sub

    Private Sub CopyStatsReport(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Passing True to SetDataObject keeps the text on the clipboard after the application
        ' exits.
        Clipboard.SetDataObject(Me.RichTextBox1.Text, True)
        ' The message appears only when the clipboard reads back exactly the report text; a failed
        ' or altered copy stays silent.
        If Clipboard.GetText() = Me.RichTextBox1.Text Then
            MsgBox("截图已复制剪贴板")
        End If
    End Sub

    ''' <summary>
    ''' Appends parsed records from each WebBrowser3 page to dt_data until the grid holds as many records
    ''' as the page has iss-trigger links.
    ''' </summary>
    Private Sub OnRecordsPageLoaded(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Any exception in this handler, including a page without a p element, ends it silently
        ' through the empty Catch.
        Try
            Dim html As String
            html = Me.WebBrowser3.Document.GetElementsByTagName("p")(0).InnerHtml
            If InStr(html, "对 局") > 0 Then
                If InStr(html, "读入个人游戏中保存的录像") > 0 Or InStr(html, "移动到第") > 0 Then
                    Dim triggers As MatchCollection
                    ' Each anchor that begins with an iss-trigger attribute counts as one expected
                    ' record. triggers.Count is the target for both the completion test and the
                    ' progress bar.
                    Dim triggerRegex As New Regex("<a iss-trigger[^\>]+>(?!<)\s*([^\t\f]*?)\s*?(?=<)")
                    triggers = triggerRegex.Matches(html)
                    ' Rows.Count includes the grid's empty new row when adding rows is allowed, so
                    ' the count less one is the number of records. For example, 25 triggers and 26
                    ' grid rows count as complete.
                    If Me.DataGridView1.Rows.Count - 1 = triggers.Count Then
                        Me.Button2.Enabled = False
                        Me.Label16.Text = "----已获取" & Me.TextBox10.Text & "的全部对局记录。"
                        Me.ProgressBar1.Value = Me.ProgressBar1.Maximum
                        ' Clears the flags so that a later fetch starts with none of them set.
                        step1 = False
                        step2 = False
                        step3 = False
                        step4 = False
                        step5 = False
                        step6 = False
                        step7 = False
                        step8 = False
                        step9 = False
                        step10 = False
                        step11 = False
                        Dim index As Integer
                        ' Clicks the first span whose text is exactly "对 局", then stops.
                        For index = 0 To Me.WebBrowser3.Document.GetElementsByTagName("span").Count - 1
                            If Me.WebBrowser3.Document.GetElementsByTagName("span")(index).OuterText = "对 局" Then
                                Me.WebBrowser3.Document.GetElementsByTagName("span")(index).InvokeMember("Click")
                                Exit For
                            End If
                        Next
                        ' Button3 is enabled only on this completion path.
                        Me.Button3.Enabled = True
                    Else
                        If triggers.Count > 0 Then
                            ' Rows are found by two patterns, a tr carrying an iss-loader
                            ' attribute and a bare tr. Both sets are fed to AddRecord in that
                            ' order.
                            Dim loaderRegex As New Regex("<tr iss-loader[^\>]+>(?!<)\s*([^\t\f]*?)\s*?(?=<)")
                            Dim loaderRows As MatchCollection
                            loaderRows = loaderRegex.Matches(html)
                            Dim rowRegex As New Regex("<tr>(?!<)\s*([^\t\f]*?)\s*?(?=<)")
                            Dim plainRows As MatchCollection
                            plainRows = rowRegex.Matches(html)
                            ' Every match from both patterns goes to AddRecord, which skips a record
                            ' already in dt_data, so a record that appears on another load is not
                            ' added again.
                            For index As Integer = 0 To loaderRows.Count - 1
                                AddRecord(loaderRows(index).Value)
                            Next
                            For index As Integer = 0 To plainRows.Count - 1
                                AddRecord(plainRows(index).Value)
                            Next
                            ' Rebinding on every pass lets the grid show rows added by this pass.
                            Me.DataGridView1.DataSource = dt_data
                            ' Columns 1 to 8 must exist once dt_data is bound.
                            For index As Integer = 1 To 8
                                Me.DataGridView1.Columns(index).Width = 60
                            Next
                            ' StepByRowCount acts only when the new count is an exact multiple of
                            ' ten.
                            StepByRowCount()
                            ' The progress bar is rescaled to the trigger count on each pass, so
                            ' Value is the number of records already in the grid.
                            Me.ProgressBar1.Maximum = triggers.Count
                            Me.ProgressBar1.Value = Me.DataGridView1.Rows.Count - 1
                            ' With 12 records of 40 triggers the ratio is 0.3, which gives 30 and,
                            ' through Str, a label ending in " 30%".
                            Me.Label19.Text = "完成度：" & Str(Math.Round((Me.DataGridView1.Rows.Count - 1) / triggers.Count, 3) * 100) & "%"
                        Else
                            Me.Label16.Text = "没有对局信息！"
                        End If
                    End If
                Else
                    ' The paragraph has "对 局" but neither record marker, so the first p whose
                    ' class is exactly "btn-group text-center" is clicked. GetAttribute needs
                    ' "className" to read the class attribute of an HtmlElement.
                    Dim index As Integer
                    For index = 0 To Me.WebBrowser3.Document.GetElementsByTagName("p").Count - 1
                        If Me.WebBrowser3.Document.GetElementsByTagName("p")(index).GetAttribute("className") = "btn-group text-center" Then
                            Me.WebBrowser3.Document.GetElementsByTagName("p")(index).InvokeMember("Click")
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Finds each occurrence of 戟兵, 弓兵, 骑兵 or 术士 in the record and writes the second one, passed
    ''' through Int, into column 9 of every grid row whose column 0 equals the record's key. With
    ''' fewer than two occurrences, values(1) throws, and nothing in this method catches it.
    ''' </summary>
    Private Sub WriteRecordType(ByVal record As String)
        Dim typeRegex As New Regex("(戟兵|弓兵|骑兵|术士)")
        Dim values As MatchCollection = typeRegex.Matches(record)
        Dim key As String
        ' Uses the same key rules and literal keys as AddRecord, so the key here matches the one
        ' stored in column 0. If GetMidStr gives an empty string and no marker text is found, the
        ' key stays empty.
        key = GetMidStr(record, "</strong></h4>", "（")
        If key = String.Empty Then
            If InStr(record, "px;width:16px") > 0 Then
                key = "5399"
            ElseIf InStr(record, "png"" />&nbsp;</span></span>最近MVP") > 0 Then
                key = "5502"
            ElseIf InStr(record, "png"" />&nbsp;</span></span>最多助攻") > 0 Then
                key = "5479"
            ElseIf InStr(record, "png"" />&nbsp;</span></span>连胜闪耀") > 0 Then
                key = "5500"
            End If
        End If
        ' Every matching row is updated, not just the first, and column 9 must exist in the grid.
        For index As Integer = 0 To Me.DataGridView1.Rows.Count - 1
            If Me.DataGridView1.Rows(index).Cells(0).Value = key Then
                Me.DataGridView1.Rows(index).Cells(9).Value = Int(values(1).Value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds one dt_data row: the key in column 0 and the first eight matches in columns 1 to 8. A
    ''' record with fewer than eight matches, or one already in dt_data, adds no row.
    ''' </summary>
    Private Sub AddRecord(ByVal record As String)
        ' Takes every whole run of digits in the record, in order of appearance.
        Dim numberRegex As New Regex("\b(\d+)\b")
        Dim values As MatchCollection = numberRegex.Matches(record)
        If values.Count < 8 Then Exit Sub
        Dim row As DataRow = dt_data.NewRow
        ' The key is the text GetMidStr returns between the end of the strong heading and the
        ' first "（". The fixed keys below apply only when that text is empty, checked in the order
        ' shown.
        row(0) = GetMidStr(record, "</strong></h4>", "（")
        If row(0) = String.Empty Then
            If InStr(record, "px;width:16px") > 0 Then
                row(0) = "5399"
            ElseIf InStr(record, "png"" />&nbsp;</span></span>最近MVP") > 0 Then
                row(0) = "5502"
            ElseIf InStr(record, "png"" />&nbsp;</span></span>最多助攻") > 0 Then
                row(0) = "5479"
            ElseIf InStr(record, "png"" />&nbsp;</span></span>连胜闪耀") > 0 Then
                row(0) = "5500"
            End If
        End If
        ' Column 1 keeps the first number as matched text, while columns 2 to 8 go through Int.
        ' Numbers after the eighth are ignored.
        row(1) = values(0).Value
        row(2) = Int(values(1).Value)
        row(3) = Int(values(2).Value)
        row(4) = Int(values(3).Value)
        row(5) = Int(values(4).Value)
        row(6) = Int(values(5).Value)
        row(7) = Int(values(6).Value)
        row(8) = Int(values(7).Value)
        ' SequenceEqual compares the whole ItemArray value by value. A record with the same key
        ' and the same eight values is skipped, while one that differs in any column is added as a
        ' new row.
        For Each existing As DataRow In dt_data.Rows
            If existing.ItemArray.SequenceEqual(row.ItemArray) Then Exit Sub
        Next
        dt_data.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' Acts only at exact counts 0, 10, … 100 of grid rows less one. Each step clears the previous
    ''' flag, sets the next and calls ClickTargetElement. Any other count, including one that jumps
    ''' past a multiple of ten, changes nothing.
    ''' </summary>
    Private Sub StepByRowCount()
        Select Case Me.DataGridView1.Rows.Count - 1
            ' Case 0 leaves every flag as it is and only calls ClickTargetElement.
            Case 0
                ClickTargetElement()
            Case 10
                step1 = False
                step2 = True
                ClickTargetElement()
            Case 20
                step2 = False
                step3 = True
                ClickTargetElement()
            Case 30
                step3 = False
                step4 = True
                ClickTargetElement()
            Case 40
                step4 = False
                step5 = True
                ClickTargetElement()
            Case 50
                step5 = False
                step6 = True
                ClickTargetElement()
            Case 60
                step6 = False
                step7 = True
                ClickTargetElement()
            Case 70
                step7 = False
                step8 = True
                ClickTargetElement()
            Case 80
                step8 = False
                step9 = True
                ClickTargetElement()
            Case 90
                step9 = False
                step10 = True
                ClickTargetElement()
            Case 100
                step10 = False
                step11 = True
                ClickTargetElement()
        End Select
    End Sub

    ''' <summary>
    ''' Same steps keyed by stepCounter in bands of ten. 0 sets step1, 1 to 10 already moves to step2,
    ''' and values below 0 or above 100 do nothing.
    ''' </summary>
    Private Sub StepByCounter()
        ' stepCounter is not changed here, so repeated calls with the same value repeat the same
        ' step.
        Select Case stepCounter
            Case 0
                step1 = True
                ClickTargetElement()
            ' Each band clears only the flag just before it. After a jump, for example from 0
            ' straight to 25, step1 stays set alongside step4.
            Case 1 To 10
                step1 = False
                step2 = True
                ClickTargetElement()
            Case 11 To 20
                step2 = False
                step3 = True
                ClickTargetElement()
            Case 21 To 30
                step3 = False
                step4 = True
                ClickTargetElement()
            Case 31 To 40
                step4 = False
                step5 = True
                ClickTargetElement()
            Case 41 To 50
                step5 = False
                step6 = True
                ClickTargetElement()
            Case 51 To 60
                step6 = False
                step7 = True
                ClickTargetElement()
            Case 61 To 70
                step7 = False
                step8 = True
                ClickTargetElement()
            Case 71 To 80
                step8 = False
                step9 = True
                ClickTargetElement()
            Case 81 To 90
                step9 = False
                step10 = True
                ClickTargetElement()
            Case 91 To 100
                step10 = False
                step11 = True
                ClickTargetElement()
        End Select
    End Sub
End Class
