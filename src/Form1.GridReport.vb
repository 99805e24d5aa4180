Imports System.Drawing.Color
Imports Microsoft.Office.Interop.Excel
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.VisualBasic.FileIO
Partial Public Class Form1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Clicks at most one element and stops after the first match. Any exception, such as no loaded
    ''' document, ends the method with no click and no error shown.
    ''' </summary>
    Private Sub ClickTargetElement()
        Try
            ' This branch matches on an attribute value. Every other branch matches on the
            ' element's OuterText instead.
            If fd = True Then
                ' The upper bound is read once when the loop starts. The collection is fetched
                ' again on each pass, but the method leaves right after a click.
                For m As Integer = 0 To WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Count - 1
                    If WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Item(m).GetAttribute(i.av(-1465094586)) = i.av(-1465094579) Then
                        WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Item(m).InvokeMember(i.av(-1465093903))
                        Exit Sub
                    End If
                Next
            ElseIf fe = True Then
                For k As Integer = 0 To WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Count - 1
                    If WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Item(k).OuterText = i.av(-1465094445) Then
                        WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Item(k).InvokeMember(i.av(-1465093903))
                        Exit Sub
                    End If
                Next
            ElseIf ff = True Then
                For k As Integer = 0 To WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Count - 1
                    If WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Item(k).OuterText = i.av(-1465094437) Then
                        WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Item(k).InvokeMember(i.av(-1465093903))
                        Exit Sub
                    End If
                Next
            ElseIf fg = True Then
                For k As Integer = 0 To WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Count - 1
                    If WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Item(k).OuterText = i.av(-1465094429) Then
                        WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Item(k).InvokeMember(i.av(-1465093903))
                        Exit Sub
                    End If
                Next
            ElseIf fh = True Then
                For k As Integer = 0 To WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Count - 1
                    If WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Item(k).OuterText = i.av(-1465094421) Then
                        WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Item(k).InvokeMember(i.av(-1465093903))
                        Exit Sub
                    End If
                Next
            ElseIf fi = True Then
                For k As Integer = 0 To WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Count - 1
                    If WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Item(k).OuterText = i.av(-1465094413) Then
                        WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Item(k).InvokeMember(i.av(-1465093903))
                        Exit Sub
                    End If
                Next
            ElseIf fj = True Then
                For k As Integer = 0 To WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Count - 1
                    If WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Item(k).OuterText = i.av(-1465094405) Then
                        WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Item(k).InvokeMember(i.av(-1465093903))
                        Exit Sub
                    End If
                Next
            ElseIf fk = True Then
                For k As Integer = 0 To WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Count - 1
                    If WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Item(k).OuterText = i.av(-1465094909) Then
                        WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Item(k).InvokeMember(i.av(-1465093903))
                        Exit Sub
                    End If
                Next
            ElseIf fl = True Then
                For k As Integer = 0 To WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Count - 1
                    If WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Item(k).OuterText = i.av(-1465094901) Then
                        WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Item(k).InvokeMember(i.av(-1465093903))
                        Exit Sub
                    End If
                Next
            ElseIf fm = True Then
                For k As Integer = 0 To WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Count - 1
                    If WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Item(k).OuterText = i.av(-1465094893) Then
                        WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Item(k).InvokeMember(i.av(-1465093903))
                        Exit Sub
                    End If
                Next
            ElseIf fn = True Then
                For k As Integer = 0 To WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Count - 1
                    If WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Item(k).OuterText = i.av(-1465094886) Then
                        WebBrowser1.Document.GetElementsByTagName(i.av(-1465090275)).Item(k).InvokeMember(i.av(-1465093903))
                        ' Exit For ends the method here as well, since nothing follows the If
                        ' chain.
                        Exit For
                    End If
                Next
            End If
        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Builds a text report of which first-column entries hold the highest and lowest values in
    ''' columns 1, 9 and 10, followed by summary figures. Row 0 is read directly, so an empty grid
    ''' throws here.
    ''' </summary>
    Private Sub 查看手腕耐久ToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim bc As String = String.Empty
        Dim nr As String = String.Empty
        Dim la As String = String.Empty
        Dim sd As String = String.Empty
        Dim rq As Integer
        Dim qd As String = String.Empty
        Dim xs As String = String.Empty
        ' Seeding with row 0 keeps the maximum correct even when every value is negative.
        Dim yq As Integer = dataGridView1.Rows(0).Cells(9).Value
        For g As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(g).Cells(9).Value > yq Then
                yq = dataGridView1.Rows(g).Cells(9).Value
            End If
        Next
        ' This loop runs to the end without exiting, so on a tie the last matching row's name
        ' wins. For example, if rows 2 and 5 both hold the maximum, row 5 is reported.
        For l As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(l).Cells(9).Value = yq Then
                nr = dataGridView1.Rows(l).Cells(0).Value.ToString
            End If
        Next
        yq = dataGridView1.Rows(0).Cells(1).Value
        For g As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(g).Cells(1).Value > yq Then
                yq = dataGridView1.Rows(g).Cells(1).Value
            End If
        Next
        For l As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(l).Cells(1).Value = yq Then
                bc = dataGridView1.Rows(l).Cells(0).Value.ToString
            End If
        Next
        ' Column 10 is held as Double, unlike columns 1 and 9, so fractional values are kept in
        ' the comparison.
        Dim vG As Double = dataGridView1.Rows(0).Cells(10).Value
        For m As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(m).Cells(10).Value > vG Then
                vG = dataGridView1.Rows(m).Cells(10).Value
            End If
        Next
        For n As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(n).Cells(10).Value = vG Then
                sd = dataGridView1.Rows(n).Cells(0).Value.ToString
            End If
        Next

        ' Zero is left out of every minimum. The seed is the first nonzero value, because seeding
        ' with row 0 would pin the minimum at 0 whenever row 0 is zero. For values 0, 5, 3 the
        ' seed is 5 and the result is 3.
        For b As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(b).Cells(9).Value <> 0 Then
                rq = dataGridView1.Rows(b).Cells(9).Value
                Exit For
            End If
        Next
        ' The <> 0 test keeps zeros from replacing a nonzero minimum.
        For a As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(a).Cells(9).Value < rq And dataGridView1.Rows(a).Cells(9).Value <> 0 Then
                rq = dataGridView1.Rows(a).Cells(9).Value
            End If
        Next
        For r As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(r).Cells(9).Value = rq Then
                la = dataGridView1.Rows(r).Cells(0).Value.ToString
            End If
        Next
        ' rq is reused for column 1, and this loop only assigns it when a nonzero value is found.
        For b As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(b).Cells(1).Value <> 0 Then
                rq = dataGridView1.Rows(b).Cells(1).Value
                Exit For
            End If
        Next
        For a As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(a).Cells(1).Value < rq And dataGridView1.Rows(a).Cells(1).Value <> 0 Then
                rq = dataGridView1.Rows(a).Cells(1).Value
            End If
        Next
        For t As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(t).Cells(1).Value = rq Then
                qd = dataGridView1.Rows(t).Cells(0).Value.ToString
            End If
        Next
        ' Same nonzero-minimum scan as above, applied to column 10 and kept in a Double.
        Dim vL As Double
        For b As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(b).Cells(10).Value <> 0 Then
                vL = dataGridView1.Rows(b).Cells(10).Value
                Exit For
            End If
        Next
        For a As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(a).Cells(10).Value < vL And dataGridView1.Rows(a).Cells(10).Value <> 0 Then
                vL = dataGridView1.Rows(a).Cells(10).Value
            End If
        Next
        For u As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(u).Cells(10).Value = vL Then
                xs = dataGridView1.Rows(u).Cells(0).Value.ToString
            End If
        Next
        ' All four figures are computed before any text is written, so the report is only
        ' assembled once the calculations have finished.
        Dim hb As Double
        hb = gs()
        Dim rp As Double = gt()
        Dim hh As Double = gu()
        Dim yy As Double = getAVG()

        ' The first assignment replaces any earlier report and each later line appends to it. The
        ' pairs appear in the order columns 1, 9, then 10, followed by the summary.
        RichTextBox1.Text = i.av(-1465097302) & ComboBox1.Text & i.av(-1465094879) & bc & i.av(-1465094850) & qd
        RichTextBox1.Text = RichTextBox1.Text & i.av(-1465097713) & ComboBox1.Text & i.av(-1465094823) & nr & i.av(-1465094800) & la
        RichTextBox1.Text = RichTextBox1.Text & i.av(-1465097713) & ComboBox1.Text & i.av(-1465094771) & sd & i.av(-1465094738) & xs
        RichTextBox1.Text = RichTextBox1.Text & i.av(-1465096365)
        RichTextBox1.Text = RichTextBox1.Text & i.av(-1465097713) & ComboBox1.Text & i.av(-1465094709) & hb.ToString & i.av(-1465094664) & rp.ToString & i.av(-1465095135) & hh.ToString & i.av(-1465095102) & yy.ToString
    End Sub
    ''' <summary>
    ''' Exports whatever the grid currently holds, including any sorting or edits made in the grid.
    ''' </summary>
    Private Sub 导出ToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ExportToExcel(dataGridView1)
    End Sub
End Class
