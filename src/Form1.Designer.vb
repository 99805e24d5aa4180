<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button_3 As System.Windows.Forms.Button
    Friend WithEvents Button_4 As System.Windows.Forms.Button
    Friend WithEvents Button_5 As System.Windows.Forms.Button
    Friend WithEvents Button_6 As System.Windows.Forms.Button
    Friend WithEvents TextBox320 As System.Windows.Forms.TextBox
    Friend WithEvents txtzhanlingzhi As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxUser As System.Windows.Forms.TextBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents ta_url As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_4 As System.Windows.Forms.TextBox
    Friend WithEvents 状态标签 As System.Windows.Forms.Label
    Friend WithEvents lb_note As System.Windows.Forms.Label
    Friend WithEvents Label_1 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents WebBrowser2 As System.Windows.Forms.WebBrowser
    Friend WithEvents 打开 As System.Windows.Forms.WebBrowser
    Friend WithEvents page As System.Windows.Forms.WebBrowser
    Friend WithEvents page_ads As System.Windows.Forms.WebBrowser
    Friend WithEvents WebBrowser_1 As System.Windows.Forms.WebBrowser
    Friend WithEvents WebBrowser_2 As System.Windows.Forms.WebBrowser
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents pb_jindu As System.Windows.Forms.ProgressBar
    Friend WithEvents ProgressBar_1 As System.Windows.Forms.ProgressBar
    Friend WithEvents DataGridView_1 As System.Windows.Forms.DataGridView
    Friend WithEvents RichTextBox_2 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox_3 As System.Windows.Forms.RichTextBox
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents 查看手腕耐久ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 导出ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.查看手腕耐久ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.导出ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabControl1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabPage5: the career statistics, the report and the fetched records
        '
        Me.Label5 = Caption(Me.TabPage5, "Label5", "玩家", 10, 10)
        Me.TextBox10 = Box(Me.TabPage5, "TextBox10", 80, 10)
        Me.Label6 = Caption(Me.TabPage5, "Label6", "对局", 170, 10)
        Me.TextBox2 = Box(Me.TabPage5, "TextBox2", 240, 10)
        Me.Label7 = Caption(Me.TabPage5, "Label7", "生存流", 330, 10)
        Me.TextBox1 = Box(Me.TabPage5, "TextBox1", 400, 10)
        Me.Label8 = Caption(Me.TabPage5, "Label8", "发育偏后期", 490, 10)
        Me.TextBox3 = Box(Me.TabPage5, "TextBox3", 560, 10)
        Me.Label9 = Caption(Me.TabPage5, "Label9", "节奏流", 650, 10)
        Me.TextBox4 = Box(Me.TabPage5, "TextBox4", 720, 10)
        Me.Label10 = Caption(Me.TabPage5, "Label10", "强势期中流", 810, 10)
        Me.TextBox5 = Box(Me.TabPage5, "TextBox5", 880, 10)
        Me.Label11 = Caption(Me.TabPage5, "Label11", "均衡型", 10, 40)
        Me.TextBox6 = Box(Me.TabPage5, "TextBox6", 80, 40)
        Me.Label12 = Caption(Me.TabPage5, "Label12", "超鬼流", 170, 40)
        Me.TextBox7 = Box(Me.TabPage5, "TextBox7", 240, 40)
        Me.Label13 = Caption(Me.TabPage5, "Label13", "节奏流", 330, 40)
        Me.TextBox8 = Box(Me.TabPage5, "TextBox8", 400, 40)
        Me.Label14 = Caption(Me.TabPage5, "Label14", "其他", 490, 40)
        Me.TextBox320 = Box(Me.TabPage5, "TextBox320", 560, 40)
        Me.Label15 = Caption(Me.TabPage5, "Label15", "参考", 650, 40)
        Me.TextBox9 = Box(Me.TabPage5, "TextBox9", 720, 40)
        Me.Label17 = Caption(Me.TabPage5, "Label17", "战斗力", 810, 40)
        Me.txtzhanlingzhi = Box(Me.TabPage5, "txtzhanlingzhi", 880, 40)
        Me.Label18 = Caption(Me.TabPage5, "Label18", "类别", 10, 70)
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.SetBounds(80, 70, 80, 20)
        Me.TabPage5.Controls.Add(Me.ComboBox1)
        Me.Button1 = Command(Me.TabPage5, "Button1", "统计", 170, 68, AddressOf BuildStatsReport)
        Me.Button4 = Command(Me.TabPage5, "Button4", "复制截图", 260, 68, AddressOf CopyStatsReport)
        Me.Button2 = Command(Me.TabPage5, "Button2", "Button2", 350, 68, Nothing)
        Me.Button3 = Command(Me.TabPage5, "Button3", "Button3", 440, 68, Nothing)
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Text = "主页"
        Me.LinkLabel1.SetBounds(530, 72, 60, 20)
        Me.TabPage5.Controls.Add(Me.LinkLabel1)
        AddHandler Me.LinkLabel1.LinkClicked, AddressOf OpenHomePage
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.SetBounds(10, 100, 400, 20)
        Me.TabPage5.Controls.Add(Me.ProgressBar1)
        Me.Label16 = Caption(Me.TabPage5, "Label16", "", 420, 100)
        Me.Label16.Width = 360
        Me.Label19 = Caption(Me.TabPage5, "Label19", "", 790, 100)
        Me.Label19.Width = 170
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.SetBounds(10, 130, 400, 220)
        Me.TabPage5.Controls.Add(Me.RichTextBox1)
        Me.WebBrowser2 = Browser(Me.TabPage5, "WebBrowser2", 10, 360, 195, 230)
        AddHandler Me.WebBrowser2.DocumentCompleted, AddressOf OnCareerPageLoaded
        Me.WebBrowser3 = Browser(Me.TabPage5, "WebBrowser3", 215, 360, 195, 230)
        AddHandler Me.WebBrowser3.DocumentCompleted, AddressOf OnRecordsPageLoaded
        Me.查看手腕耐久ToolStripMenuItem.Name = "查看手腕耐久ToolStripMenuItem"
        Me.查看手腕耐久ToolStripMenuItem.Text = "查看手腕耐久"
        AddHandler Me.查看手腕耐久ToolStripMenuItem.Click, AddressOf 查看手腕耐久ToolStripMenuItem_Click
        Me.导出ToolStripMenuItem.Name = "导出ToolStripMenuItem"
        Me.导出ToolStripMenuItem.Text = "导出"
        AddHandler Me.导出ToolStripMenuItem.Click, AddressOf 导出ToolStripMenuItem_Click
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.查看手腕耐久ToolStripMenuItem, Me.导出ToolStripMenuItem})
        Me.DataGridView1 = Grid(Me.TabPage5, "DataGridView1", 420, 130, 540, 460)
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Text = "统计"
        '
        'TabPage6: the login page
        '
        Me.Label20 = Caption(Me.TabPage6, "Label20", "账号", 10, 10)
        Me.TextBoxUser = Box(Me.TabPage6, "TextBoxUser", 80, 10)
        Me.Label21 = Caption(Me.TabPage6, "Label21", "登录", 170, 10)
        Me.TextBox22 = Box(Me.TabPage6, "TextBox22", 240, 10)
        Me.状态标签 = Caption(Me.TabPage6, "状态标签", "", 330, 10)
        Me.状态标签.Width = 300
        Me.WebBrowser1 = Browser(Me.TabPage6, "WebBrowser1", 10, 40, 470, 550)
        AddHandler Me.WebBrowser1.DocumentCompleted, AddressOf OnLoginPageLoaded
        AddHandler Me.WebBrowser1.ProgressChanged, AddressOf OnLoginPageProgress
        Me.打开 = Browser(Me.TabPage6, "打开", 490, 40, 470, 550)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Text = "登录"
        '
        'TabPage7: the data page
        '
        Me.Label22 = Caption(Me.TabPage7, "Label22", "信息源站点", 10, 10)
        Me.ta_url = Box(Me.TabPage7, "ta_url", 80, 10)
        Me.ta_url.Width = 300
        Me.pb_jindu = New System.Windows.Forms.ProgressBar()
        Me.pb_jindu.Name = "pb_jindu"
        Me.pb_jindu.SetBounds(390, 10, 200, 20)
        Me.TabPage7.Controls.Add(Me.pb_jindu)
        Me.lb_note = Caption(Me.TabPage7, "lb_note", "", 600, 10)
        Me.lb_note.Width = 360
        Me.page = Browser(Me.TabPage7, "page", 10, 40, 470, 550)
        AddHandler Me.page.DocumentCompleted, AddressOf page_DownloadComplete
        Me.page_ads = Browser(Me.TabPage7, "page_ads", 490, 40, 470, 550)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Text = "数据"
        '
        'TabPage8: the match list
        '
        Me.Label23 = Caption(Me.TabPage8, "Label23", "分界值", 10, 10)
        Me.TextBox_1 = Box(Me.TabPage8, "TextBox_1", 80, 10)
        Me.Label24 = Caption(Me.TabPage8, "Label24", "免庄分界线", 170, 10)
        Me.TextBox_4 = Box(Me.TabPage8, "TextBox_4", 240, 10)
        Me.Label25 = Caption(Me.TabPage8, "Label25", "下期期号", 330, 10)
        Me.TextBox_3 = Box(Me.TabPage8, "TextBox_3", 400, 10)
        Me.Button_3 = Command(Me.TabPage8, "Button_3", "Button_3", 490, 8, Nothing)
        Me.Label_1 = Caption(Me.TabPage8, "Label_1", "", 580, 10)
        Me.ProgressBar_1 = New System.Windows.Forms.ProgressBar()
        Me.ProgressBar_1.Name = "ProgressBar_1"
        Me.ProgressBar_1.SetBounds(650, 10, 310, 20)
        Me.TabPage8.Controls.Add(Me.ProgressBar_1)
        Me.Button5 = Command(Me.TabPage8, "Button5", "预期分值兑彩金率", 10, 38, AddressOf SortByExpectedRate)
        Me.Button5.Width = 130
        Me.Button6 = Command(Me.TabPage8, "Button6", "回头率", 150, 38, AddressOf SortByReturnRate)
        Me.Button7 = Command(Me.TabPage8, "Button7", "上期下注", 240, 38, AddressOf SortByLastBet)
        Me.Button_4 = Command(Me.TabPage8, "Button_4", "本期下注", 330, 38, AddressOf SortByCurrentBet)
        Me.Button_5 = Command(Me.TabPage8, "Button_5", "免庄顺序", 420, 38, AddressOf BuildOrderText)
        Me.Button_6 = Command(Me.TabPage8, "Button_6", "复制本期下注", 510, 38, AddressOf CopyOrderText)
        Me.Button_6.Width = 100
        Me.DataGridView_1 = Grid(Me.TabPage8, "DataGridView_1", 10, 70, 620, 300)
        Me.DataGridView_1.AllowUserToAddRows = False
        Me.RichTextBox_3 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox_3.Name = "RichTextBox_3"
        Me.RichTextBox_3.SetBounds(640, 70, 320, 145)
        Me.TabPage8.Controls.Add(Me.RichTextBox_3)
        Me.RichTextBox_2 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox_2.Name = "RichTextBox_2"
        Me.RichTextBox_2.SetBounds(640, 225, 320, 145)
        Me.TabPage8.Controls.Add(Me.RichTextBox_2)
        Me.WebBrowser_1 = Browser(Me.TabPage8, "WebBrowser_1", 10, 380, 470, 210)
        AddHandler Me.WebBrowser_1.DocumentCompleted, AddressOf OnPageLoaded
        Me.WebBrowser_2 = Browser(Me.TabPage8, "WebBrowser_2", 490, 380, 470, 210)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Text = "赛果"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabPage5, Me.TabPage6, Me.TabPage7, Me.TabPage8})
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Name = "TabControl1"
        '
        'Form1
        '
        Me.ClientSize = New System.Drawing.Size(984, 630)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.TabControl1.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Private Function Caption(page As System.Windows.Forms.TabPage, name As String, text As String, x As Integer, y As Integer) As System.Windows.Forms.Label
        Caption = New System.Windows.Forms.Label()
        Caption.Name = name
        Caption.Text = text
        Caption.SetBounds(x, y + 3, 68, 20)
        page.Controls.Add(Caption)
    End Function

    Private Function Box(page As System.Windows.Forms.TabPage, name As String, x As Integer, y As Integer) As System.Windows.Forms.TextBox
        Box = New System.Windows.Forms.TextBox()
        Box.Name = name
        Box.SetBounds(x, y, 80, 20)
        page.Controls.Add(Box)
    End Function

    Private Function Command(page As System.Windows.Forms.TabPage, name As String, text As String, x As Integer, y As Integer, click As System.EventHandler) As System.Windows.Forms.Button
        Command = New System.Windows.Forms.Button()
        Command.Name = name
        Command.Text = text
        Command.SetBounds(x, y, 80, 25)
        AddHandler Command.Click, click
        page.Controls.Add(Command)
    End Function

    Private Function Browser(page As System.Windows.Forms.TabPage, name As String, x As Integer, y As Integer, width As Integer, height As Integer) As System.Windows.Forms.WebBrowser
        Browser = New System.Windows.Forms.WebBrowser()
        Browser.Name = name
        Browser.SetBounds(x, y, width, height)
        page.Controls.Add(Browser)
    End Function

    Private Function Grid(page As System.Windows.Forms.TabPage, name As String, x As Integer, y As Integer, width As Integer, height As Integer) As System.Windows.Forms.DataGridView
        Grid = New System.Windows.Forms.DataGridView()
        Grid.Name = name
        Grid.SetBounds(x, y, width, height)
        page.Controls.Add(Grid)
    End Function
End Class
