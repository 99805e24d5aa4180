' Drives a web login page inside WebBrowser1 and keeps a progress bar and status label in step
' with it. FillAccountAndLogin runs on form load: it writes the user name into the page and clicks
' a control. OnLoginPageProgress and OnLoginPageLoaded follow the page as it loads, and
' FinishLogin clicks a further link. The fillingPage flag is True only while one of the fill
' routines is changing the page. FirstListAverage is separate: it averages one grid column over
' rows picked by their first cell.
Imports _11菜菜鉴定.DotaExcel


Partial Public Class Form1
    Inherits System.Windows.Forms.Form
#Region "有关WebBrowser的函数部分"
    ''' <summary>
    ''' Set to True at the start of FillAccountAndLogin and FinishLogin, and back to False at their
    ''' end.
    ''' </summary>
    Dim fillingPage As Boolean
    ''' <summary>
    ''' 填写账号，然后点击登陆
    ''' </summary>
    Private Sub FillAccountAndLogin() Handles MyBase.Load

        ' fillingPage stays True while the page is being filled. This routine has no Try, so an
        ' exception here leaves it True.
        fillingPage = True

        ' DocumentText is the raw page source, so the marker test below looks at markup, not
        ' rendered text.
        Dim s As String = WebBrowser1.DocumentText

        ' Nothing is filled unless the page holds the marker text and a user name was entered.
        ' Both sides of And are always evaluated.
        If InStr(s, StringTable.GetText(-1465093981)) > 0 And TextBoxUser.Text <> String.Empty Then



            ' GetElementsByTagName is called again on every pass and test, so each check sees the
            ' document as it is at that moment.
            For idx = 0 To WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465093972)).Count - 1

                If WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465093972))(idx).GetAttribute(StringTable.GetText(-1465093960)) = StringTable.GetText(-1465093941) Then
                    ' Only the first element whose attribute matches gets the user name, because
                    ' the loop exits right after.
                    WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465093972))(idx).SetAttribute(StringTable.GetText(-1465093993), TextBoxUser.Text)
                    Exit For
                End If
            Next

            ' A second scan of the same tag, this time matched on a different attribute, to find
            ' the control to invoke.
            For idx = 0 To WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465093972)).Count - 1

                If WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465093972))(idx).GetAttribute(StringTable.GetText(-1465093922)) = StringTable.GetText(-1465093914) Then
                    WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465093972))(idx).InvokeMember(StringTable.GetText(-1465093903))
                    Exit For
                End If

            Next
            ' Marks 20% of the current Maximum; for example, with Maximum 10000 the value becomes
            ' 2000.
            ProgressBar1.Value = CInt(ProgressBar1.Maximum * 0.2)
        End If
        fillingPage = False
    End Sub
    ''' <summary>
    ''' 处理进度条
    ''' </summary>
    Private Sub OnLoginPageProgress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserProgressChangedEventArgs)

        ProgressBar1.Visible = True
        ' The signature matches WebBrowser.ProgressChanged. Only reports with both numbers
        ' positive move the bar.
        If (e.CurrentProgress > 0 And e.MaximumProgress > 0) Then

            ' The bar is rescaled to each report's maximum, so Value is always read against the
            ' latest total.
            ProgressBar1.Maximum = CInt(e.MaximumProgress)
            ' The reported progress is the total so far, so the step is what it adds to the value.
            ' PerformStep stops at Maximum.
            ProgressBar1.Step = CInt(e.CurrentProgress) - ProgressBar1.Value
            ProgressBar1.PerformStep()

        ElseIf WebBrowser1.ReadyState = WebBrowserReadyState.Complete Then
            ' A report without positive progress, once the document is complete, resets the bar.
            ProgressBar1.Value = 0

        End If
        ' Zero shows the idle text. Otherwise Value is divided by 10000 whatever the Maximum, so a
        ' Value of 2500 shows as 0.25 between the two texts.
        If ProgressBar1.Value = 0 Then
            状态标签.Text = StringTable.GetText(-1465093891)
        Else
            状态标签.Text = StringTable.GetText(-1465090294) + (ProgressBar1.Value / 10000).ToString + StringTable.GetText(-1465090283)
        End If
    End Sub
    ''' <summary>
    '''用户登录到完成
    ''' </summary>
    Private Sub FinishLogin()

        ' No Try here either, so an exception inside the loop leaves fillingPage True.
        fillingPage = True
        For idx = 0 To WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Count - 1

            ' Matches on the element's rendered OuterText rather than an attribute.
            If WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275))(idx).OuterText = StringTable.GetText(-1465090267) Then

                ' Only the first element whose text matches is invoked.
                WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275))(idx).InvokeMember(StringTable.GetText(-1465093903))

                Exit For

            End If

            ' This runs once for each element that did not match, before the match is reached. If
            ' the first element matches, the bar is left unchanged.
            ProgressBar1.Value = CInt(ProgressBar1.Maximum * 0.7)
        Next
        fillingPage = False

    End Sub
    ''' <summary>
    ''' The signature matches WebBrowser.DocumentCompleted. The Catch below swallows any failure, so
    ''' a bad stream, an unknown encoding or a null Url ends the handler quietly.
    ''' </summary>
    Private Sub OnLoginPageLoaded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs)
        Try
            Dim reader As IO.StreamReader
            Dim html As String

            ' The source is decoded with the encoding named in the string table instead of relying
            ' on DocumentText.
            reader = New IO.StreamReader(WebBrowser1.DocumentStream, System.Text.Encoding.GetEncoding(StringTable.GetText(-1465090246)))
            html = reader.ReadToEnd
            ' Closing the reader before the page is changed below releases the stream.
            reader.Close()
            If InStr(html, StringTable.GetText(-1465090234)) > 0 Then

                ' Document.All is looked up by id or name, so a missing element comes back as
                ' Nothing instead of throwing.
                Dim firstField As HtmlElement = WebBrowser1.Document.All(StringTable.GetText(-1465090209))
                Dim secondField As HtmlElement = WebBrowser1.Document.All(StringTable.GetText(-1465090199))
                Dim submitElement As HtmlElement = WebBrowser1.Document.All(StringTable.GetText(-1465090177))

                ' If any of the three elements is missing, the handler returns here, which also
                ' skips the Navigate call at the end.
                If firstField Is Nothing Then Exit Sub
                If secondField Is Nothing Then Exit Sub
                If submitElement Is Nothing Then Exit Sub
                ' Both fields get fixed string-table values, not anything typed in the form.
                firstField.SetAttribute(StringTable.GetText(-1465093993), StringTable.GetText(-1465090168))
                secondField.SetAttribute(StringTable.GetText(-1465093993), StringTable.GetText(-1465090151))
                submitElement.InvokeMember(StringTable.GetText(-1465093903))
                ' Set only on the branch where the form was submitted.
                TextBox22.Text = StringTable.GetText(-1465090140)
            End If
            打开.Navigate(WebBrowser1.Url.ToString)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' 检测数据
    ''' </summary>
    Private Function FirstListAverage() As Double
        ' Doubles, so a count of zero gives 0/0 = NaN at the end instead of an exception.
        Dim sum, count As Double
        sum = 0
        count = 0
        ' Every row in the grid is visited.
        For idx = 0 To DataGridView1.Rows.Count - 1
            ' The first cell's displayed text is compared with the 30 texts below. Each case does
            ' the same thing, and rows matching none are ignored.
            Select Case DataGridView1.Rows(idx).Cells(0).FormattedValue
                Case StringTable.GetText(-1465090065)
                    ' Cell 10's Value is added late-bound, so it must convert to a number.
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090056)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090549)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090538)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090525)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090516)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090499)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090488)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090475)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090464)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090445)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090434)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090423)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090406)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090389)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090380)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090357)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090348)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090331)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090314)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090811)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090794)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090777)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090772)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090753)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090744)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090727)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090714)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090697)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090682)
                    sum = sum + DataGridView1.Rows(idx).Cells(10).Value
                    count = count + 1

                ' Rows whose first cell matches none of the texts add nothing to either sum or
                ' count.
                Case Else
            End Select
        Next
        ' The mean is rounded to two decimals. For example, matching rows holding 1, 2 and 2 give
        ' 5 / 3 = 1.666..., returned as 1.67.
        Return Math.Round(sum / count, 2)
    End Function
#End Region
End Class
