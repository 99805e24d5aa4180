' Scrapes a table from a web page into a grid and averages a score column over selected rows.
' Form1_Load defines the columns of the shared table dt_data and starts both browser controls.
' page_DownloadComplete reads the loaded page, checks for a marker phrase, then calls getNewData.
' getNewData copies each table row into dt_data by position and binds it to DataGridView1. getAVG
' reads the grid's column 10, which depends on the column order set in Form1_Load.
Imports System.IO
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its columns are created once in Form1_Load. getNewData then appends rows to it, and it is
    ''' bound to DataGridView1. Its rows are never cleared here, so each call to getNewData adds to
    ''' what is already there.
    ''' </summary>
    Dim dt_data As New DataTable
    ''' <summary>
    ''' Set to False when a download completes. Nothing shown here sets it to True.
    ''' </summary>
    Dim InDown As Boolean

    ''' <summary>
    ''' Averages column 10 over the grid rows whose first-column display text matches one of the
    ''' Case labels, rounded to two places. For example, matched scores 3, 4 and 4 give 11 / 3 =
    ''' 3.666…, which is returned as 3.67. If no row matches, count stays 0. Double division 0 / 0
    ''' then gives NaN, and Math.Round returns NaN.
    ''' </summary>
    Private Function getAVG() As Double
        ' Kept as a Double so that total / count is floating-point division and keeps fractions.
        Dim count As Double
        Dim total As Double = 0
        count = 0
        ' Rows.Count includes the new-row placeholder if the grid allows adding rows. That row's
        ' first cell must then match a Case to be counted.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            ' Select Case takes the first Case that matches. Since every branch does the same
            ' thing, each row is added at most once.
            Select Case DataGridView1.Rows(i).Cells(0).FormattedValue
                Case ""
                    ' With dt_data bound, index 10 is the Double column added last in Form1_Load.
                    ' The Object Value is converted to Double by late-bound addition.
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
                Case ""
                    total = total + DataGridView1.Rows(i).Cells(10).Value
                    count += 1
            End Select
        Next
        Return Math.Round(total / count, 2)
    End Function

    ''' <summary>
    ''' Runs after a page has loaded in page. It restores the controls used while loading, then
    ''' looks for the list marker before scraping.
    ''' </summary>
    Private Sub page_DownloadComplete(ByVal sender As Object, ByVal e As System.EventArgs)
        Button1.Enabled = True
        InDown = False
        Button3.Text = "主页"
        ' The document stream is decoded with Windows code page 936 and not the page's declared
        ' charset. Pages in a different encoding would come out garbled.
        Dim sr As System.IO.StreamReader = _
                   New System.IO.StreamReader( _
                       page.DocumentStream, System.Text.Encoding.GetEncoding(936))
        Dim cont As String = sr.ReadToEnd()
        ' The reader is closed before scraping; getNewData reads page.Document and not this text.
        sr.Close()
        ' The URL box is checked only after the page has loaded. An empty box shows a message and
        ' skips scraping even though a page was read.
        If ta_url.Text = String.Empty Then
            MsgBox("请输入信息源站点")
        Else
            ' Scraping runs only when the page text contains this marker phrase. Other pages leave
            ' dt_data unchanged.
            If InStr(cont, "列表末页") > 0 Then
                getNewData()
                ' Sets the progress bar to one tenth of its maximum, e.g. Maximum 100 gives Value
                ' 10.
                pb_jindu.Value = pb_jindu.Maximum * 0.1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies each row of page's list that has a cell for every column of dt_data into dt_data.
    ''' </summary>
    Private Sub getNewData()
        ' Goes through every tr in the document, including those of nested or layout tables.
        For Each tr As HtmlElement In page.Document.GetElementsByTagName("tr")
            Dim cells As HtmlElementCollection = tr.GetElementsByTagName("td")
            ' A row with fewer td cells than there are columns is skipped. This covers header rows
            ' made only of th cells, which have zero td. Extra cells beyond the column count are
            ' ignored.
            If cells.Count >= dt_data.Columns.Count Then
                Dim row As DataRow = dt_data.NewRow
                For i As Integer = 0 To dt_data.Columns.Count - 1
                    ' Cell i fills column i by position, so the site's column order must match the
                    ' order set in Form1_Load. Text put into the Integer and Double columns must
                    ' convert to those types when assigned.
                    row(i) = cells(i).InnerText
                Next
                dt_data.Rows.Add(row)
            End If
        Next
        ' Sets the same table as the grid's data source again, so the grid shows the newly added
        ' rows.
        DataGridView1.DataSource = dt_data
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sets the button text used while a page loads; page_DownloadComplete sets it back.
        Button3.Text = "取消"
        ' Script errors in the local page are kept from showing dialogs.
        page_ads.ScriptErrorsSuppressed = True
        ' Loads a page file from the folder the application started from.
        page_ads.Navigate(Application.StartupPath + "\jjjs.htm")
        page.Navigate("http://www.baidu.com")
        ' Column positions matter. getNewData fills columns by td index, and getAVG reads index
        ' 10, which is the Double column added last.
        dt_data.Columns.Add("名称")  '1 =pow（7/8-atk/15,2）*13.6+4
        dt_data.Columns.Add("攻", GetType(Integer))  '2
        dt_data.Columns.Add("防", GetType(Integer))  '3
        dt_data.Columns.Add("生命", GetType(Integer))   '4
        dt_data.Columns.Add("魔抗", GetType(Integer))   '5
        dt_data.Columns.Add("速度", GetType(Integer))  '6
        dt_data.Columns.Add("射程", GetType(Integer))  '7
        dt_data.Columns.Add("阻挡", GetType(Integer))  '8
        dt_data.Columns.Add("cost", GetType(Integer))  '9
        dt_data.Columns.Add("再部署", GetType(Integer))  '10
        dt_data.Columns.Add("总分", GetType(Double))
        ' Appends each label plus a tab to the label's existing text. Labels added here stay on
        ' the same line.
        lb_note.Text = lb_note.Text + "攻防:" + vbTab
        lb_note.Text = lb_note.Text + "生命:" + vbTab
        lb_note.Text = lb_note.Text + "魔抗:" + vbTab
        lb_note.Text = lb_note.Text + "生命:" + vbTab
        lb_note.Text = lb_note.Text + "阻挡:" + vbTab
    End Sub
End Class
