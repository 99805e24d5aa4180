' Declares the form's controls as event-bound fields and adds three helpers that share no state
' with each other or with the controls. ExportToExcel copies a DataGridView into a new, visible
' Excel workbook through Office interop. Max returns the largest of its integer arguments by
' folding them through Max1. GetMidStr cuts out the text between the first left marker and the
' next right marker of a string.
Imports System.Data.OleDb
Imports System.Threading
Imports System.Security.Cryptography
Imports System.Security.AccessControl
Imports Microsoft.Office.Interop
Partial Public Class Form1
	Inherits System.Windows.Forms.Form

	Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
	Friend WithEvents Label13 As System.Windows.Forms.Label
	Friend WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Label20 As System.Windows.Forms.Label
	Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
	Friend WithEvents Label19 As System.Windows.Forms.Label
	Friend WithEvents Label18 As System.Windows.Forms.Label
	Friend WithEvents WebBrowser3 As System.Windows.Forms.WebBrowser
	Friend WithEvents Panel3 As System.Windows.Forms.Panel
	Friend WithEvents Label16 As System.Windows.Forms.Label
	Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
	Friend WithEvents Label15 As System.Windows.Forms.Label
	Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents Button7 As System.Windows.Forms.Button
	Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
	Friend WithEvents Label17 As System.Windows.Forms.Label
	Friend WithEvents Button3 As System.Windows.Forms.Button
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents Timer2 As System.Windows.Forms.Timer
	Friend WithEvents Button2 As System.Windows.Forms.Button
	Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
	Friend WithEvents Label21 As System.Windows.Forms.Label
	Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
	Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
	Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
	Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Friend WithEvents Label22 As System.Windows.Forms.Label
	Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
	Friend WithEvents Button4 As System.Windows.Forms.Button
	Friend WithEvents RichTextBox2 As System.Windows.Forms.RichTextBox
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
	Private WithEvents Timer1 As System.Windows.Forms.Timer
	Private WithEvents Timer3 As System.Windows.Forms.Timer
	Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
	Friend WithEvents WebBrowser7 As System.Windows.Forms.WebBrowser
	Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
	Friend WithEvents 绑定国战城市ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents 繁体转换简体ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents 礼包兑换ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
	Friend WithEvents Label23 As System.Windows.Forms.Label
	Friend WithEvents Button5 As System.Windows.Forms.Button
	Friend WithEvents Button6 As System.Windows.Forms.Button

	''' <summary>
	''' Copies the grid's headers and cell values into a new Excel workbook, writing one cell per
	''' interop call.
	''' </summary>
	Public Sub ExportToExcel(grid As DataGridView)
		' An empty grid returns here, before Excel is launched, so no blank workbook is opened.
		If grid.Rows.Count < 1 Then
			Return
		End If

		Dim exApp As Microsoft.Office.Interop.Excel.Application

		exApp = New Microsoft.Office.Interop.Excel.Application
		exApp.Application.Workbooks.Add(True)
		' Excel is made visible before the cells are filled, so the user sees the workbook while
		' it is being written.
		exApp.Visible = True


		' Excel cells are 1-based, so grid column i goes to sheet column i + 1, and every header
		' goes in sheet row 1.
		For i As Integer = 0 To grid.ColumnCount - 1
			exApp.Cells(1, i + 1) = grid.Columns(i).HeaderText
		Next

		For i As Integer = 0 To grid.Rows.Count - 1
			For j As Integer = 0 To grid.Columns.Count - 1
				' DataGridView indexes as (column, row), so grid(j, i) is column j of row i; data
				' starts in sheet row 2 because row 1 holds the headers.
				exApp.Cells(i + 2, j + 1).Value = grid(j, i).Value
			Next
		Next

		' Alerts are switched on before SaveWorkspace so that Excel can prompt the user, for
		' example before overwriting a file.
		exApp.DisplayAlerts = True
		exApp.AlertBeforeOverwriting = True
		exApp.SaveWorkspace()
	End Sub
#Region "最大值程序"
	Function Max1(a As Integer, b As Integer) As Integer
		If a > b Then
			Max1 = a
		Else
			Max1 = b
		End If
	End Function

	''' <summary>
	''' At least one argument is required, because value(0) is read before the loop; an empty call
	''' fails on that index. The loop compares value(0) with itself once, which is harmless. For
	''' example, Max(3, 9, 4) keeps 3, then 3, then 9, then 9, and returns 9.
	''' </summary>
	Function Max(ParamArray value() As Integer) As Integer
		Dim num As Integer = value(0)
		For i As Integer = 0 To value.Length - 1
			num = Max1(num, value(i))
		Next
		Return num
	End Function
#End Region
#Region "截取字符串"
	''' <summary>
	''' Returns an empty string when either marker is missing. For example, with "a[xy]b", "[" and
	''' "]", InStr finds "[" at 2, the search for "]" starts at 3 and finds it at 5, and Mid(s, 3, 5
	''' - 2 - 1) gives "xy".
	''' </summary>
	Private Function GetMidStr(SourceStr As String, strLeft As String, strRight As String) As String
		''返回strLeft和strRight中间部分，并且区分大小写
		'全角双引号""用半角双引号"代替
		'设源字符串为 Str1,左字符串为 Str2,右字符串 Str3,中间字符串为 Str4
		Dim Loc_Str2_1, Loc_Str3_1 As Integer
		Dim tmpStr As String = String.Empty
		Loc_Str2_1 = InStr(SourceStr, strLeft)                  '取 Str2 的首字符在 Str1 中的位置
		If Loc_Str2_1 > 0 Then
			'从 Str1 中的 Str2 的末字符的下一个字符，开始查找 Str3 。
			Loc_Str3_1 = InStr(Loc_Str2_1 + Len(strLeft), SourceStr, strRight)
			If Loc_Str3_1 > 0 Then '假如取到了 Str3 的位置
				'取 Str1 中的 Str2 的末字符的下一个字符到 Str3 的前一个字符之间的部分，即中间字符串 Str4 。
				tmpStr = Mid(SourceStr, Loc_Str2_1 + Len(strLeft), Loc_Str3_1 - Loc_Str2_1 - Len(strLeft))
			End If
		End If
		Return tmpStr
	End Function
#End Region
End Class
