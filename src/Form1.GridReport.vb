' Drives a WebBrowser page and summarizes grid data for the partial Form1. ClickTargetElement
' reads the stepN flags kept elsewhere on the form. For the first flag that is set, it clicks the
' first matching element of one tag type in the loaded document. The grid menu handler scans
' dataGridView1 to find which row names hold the largest and smallest nonzero values in columns 1,
' 9 and 10, adds four averages from other methods, and writes a text report into RichTextBox1
' using ComboBox1's text. The export handler passes the same grid to ExportToExcel, and all
' display strings and element keys are looked up from StringTable by integer key.
Imports System.Drawing.Color
Imports Microsoft.Office.Interop.Excel
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.VisualBasic.FileIO
Partial Public Class Form1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Only the first true flag, in step1 to step11 order, is acted on, so any later flags that are
    ''' also set are ignored on this call. Each branch rescans the elements of a single tag name,
    ''' invokes the same member on the first hit and then leaves, and does nothing if there is no
    ''' hit. Any exception, such as one raised when no document is loaded, is caught and dropped, so
    ''' the caller gets no sign that the click did not happen.
    ''' </summary>
    Private Sub ClickTargetElement()
        Try
            ' step1 is the only branch that matches on an attribute value; every other branch
            ' compares the element's OuterText.
            If step1 = True Then
                For m As Integer = 0 To WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Count - 1
                    If WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Item(m).GetAttribute(StringTable.GetText(-1465094586)) = StringTable.GetText(-1465094579) Then
                        ' Leaving right after the first invocation means at most one element is
                        ' clicked per call, even when several elements match.
                        WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Item(m).InvokeMember(StringTable.GetText(-1465093903))
                        Exit Sub
                    End If
                Next
            ElseIf step2 = True Then
                For k As Integer = 0 To WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Count - 1
                    ' OuterText must equal the looked-up string exactly, so extra whitespace or
                    ' different text inside the element means no match.
                    If WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Item(k).OuterText = StringTable.GetText(-1465094445) Then
                        WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Item(k).InvokeMember(StringTable.GetText(-1465093903))
                        Exit Sub
                    End If
                Next
            ElseIf step3 = True Then
                For k As Integer = 0 To WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Count - 1
                    If WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Item(k).OuterText = StringTable.GetText(-1465094437) Then
                        WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Item(k).InvokeMember(StringTable.GetText(-1465093903))
                        Exit Sub
                    End If
                Next
            ElseIf step4 = True Then
                For k As Integer = 0 To WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Count - 1
                    If WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Item(k).OuterText = StringTable.GetText(-1465094429) Then
                        WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Item(k).InvokeMember(StringTable.GetText(-1465093903))
                        Exit Sub
                    End If
                Next
            ElseIf step5 = True Then
                For k As Integer = 0 To WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Count - 1
                    If WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Item(k).OuterText = StringTable.GetText(-1465094421) Then
                        WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Item(k).InvokeMember(StringTable.GetText(-1465093903))
                        Exit Sub
                    End If
                Next
            ElseIf step6 = True Then
                For k As Integer = 0 To WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Count - 1
                    If WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Item(k).OuterText = StringTable.GetText(-1465094413) Then
                        WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Item(k).InvokeMember(StringTable.GetText(-1465093903))
                        Exit Sub
                    End If
                Next
            ElseIf step7 = True Then
                For k As Integer = 0 To WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Count - 1
                    If WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Item(k).OuterText = StringTable.GetText(-1465094405) Then
                        WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Item(k).InvokeMember(StringTable.GetText(-1465093903))
                        Exit Sub
                    End If
                Next
            ElseIf step8 = True Then
                For k As Integer = 0 To WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Count - 1
                    If WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Item(k).OuterText = StringTable.GetText(-1465094909) Then
                        WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Item(k).InvokeMember(StringTable.GetText(-1465093903))
                        Exit Sub
                    End If
                Next
            ElseIf step9 = True Then
                For k As Integer = 0 To WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Count - 1
                    If WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Item(k).OuterText = StringTable.GetText(-1465094901) Then
                        WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Item(k).InvokeMember(StringTable.GetText(-1465093903))
                        Exit Sub
                    End If
                Next
            ElseIf step10 = True Then
                For k As Integer = 0 To WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Count - 1
                    If WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Item(k).OuterText = StringTable.GetText(-1465094893) Then
                        WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Item(k).InvokeMember(StringTable.GetText(-1465093903))
                        Exit Sub
                    End If
                Next
            ElseIf step11 = True Then
                For k As Integer = 0 To WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Count - 1
                    If WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Item(k).OuterText = StringTable.GetText(-1465094886) Then
                        WebBrowser1.Document.GetElementsByTagName(StringTable.GetText(-1465090275)).Item(k).InvokeMember(StringTable.GetText(-1465093903))
                        ' Exit For ends the method here just as Exit Sub does in the other
                        ' branches, because nothing follows the If chain.
                        Exit For
                    End If
                Next
            End If
        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Each statistic takes two passes: one finds the extreme value and one picks the row name from
    ''' column 0. Because the name pass never exits early, the last row that holds the value wins.
    ''' Row 0 seeds the maxima, so an empty grid throws here, and no Try surrounds this code. Cell
    ''' values are Objects compared through late binding; maxValue and minValue are Integers, while
    ''' the column 10 figures are Doubles.
    ''' </summary>
    Private Sub 查看手腕耐久ToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim maxName1 As String = String.Empty
        Dim maxName9 As String = String.Empty
        Dim minName9 As String = String.Empty
        Dim maxName10 As String = String.Empty
        Dim minValue As Integer
        Dim minName1 As String = String.Empty
        Dim minName10 As String = String.Empty
        ' Example: if column 9 holds 5, 0, 3, 3, maxValue is 5 after the next loop.
        Dim maxValue As Integer = dataGridView1.Rows(0).Cells(9).Value
        For row As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(row).Cells(9).Value > maxValue Then
                maxValue = dataGridView1.Rows(row).Cells(9).Value
            End If
        Next
        For row As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(row).Cells(9).Value = maxValue Then
                ' Calling ToString on a name cell that holds Nothing throws. When two rows tie at
                ' the maximum, maxName9 ends up as the later row's name.
                maxName9 = dataGridView1.Rows(row).Cells(0).Value.ToString
            End If
        Next
        ' maxValue is reused for column 1, which is safe because the column 9 result is already
        ' stored in maxName9.
        maxValue = dataGridView1.Rows(0).Cells(1).Value
        For row As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(row).Cells(1).Value > maxValue Then
                maxValue = dataGridView1.Rows(row).Cells(1).Value
            End If
        Next
        For row As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(row).Cells(1).Value = maxValue Then
                maxName1 = dataGridView1.Rows(row).Cells(0).Value.ToString
            End If
        Next
        ' maxScore is a Double, so fractional column 10 values are compared without conversion to
        ' Integer.
        Dim maxScore As Double = dataGridView1.Rows(0).Cells(10).Value
        For row As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(row).Cells(10).Value > maxScore Then
                maxScore = dataGridView1.Rows(row).Cells(10).Value
            End If
        Next
        For row As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(row).Cells(10).Value = maxScore Then
                maxName10 = dataGridView1.Rows(row).Cells(0).Value.ToString
            End If
        Next

        ' The minimum search ignores zeros. This loop seeds minValue from the first nonzero cell,
        ' so in the 5, 0, 3, 3 example it starts at 5, the next loop lowers it to 3, and the name
        ' pass picks the last row holding 3. If every cell is zero, minValue keeps its default of
        ' 0 and the name pass returns the last zero row.
        For row As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(row).Cells(9).Value <> 0 Then
                minValue = dataGridView1.Rows(row).Cells(9).Value
                Exit For
            End If
        Next
        For row As Integer = 0 To dataGridView1.Rows.Count - 1
            ' And evaluates both sides; the <> 0 test stops a zero cell from becoming the minimum.
            If dataGridView1.Rows(row).Cells(9).Value < minValue And dataGridView1.Rows(row).Cells(9).Value <> 0 Then
                minValue = dataGridView1.Rows(row).Cells(9).Value
            End If
        Next
        For row As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(row).Cells(9).Value = minValue Then
                minName9 = dataGridView1.Rows(row).Cells(0).Value.ToString
            End If
        Next
        ' minValue is reused for column 1, and this loop only assigns it when a nonzero value is found.
        For row As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(row).Cells(1).Value <> 0 Then
                minValue = dataGridView1.Rows(row).Cells(1).Value
                Exit For
            End If
        Next
        For row As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(row).Cells(1).Value < minValue And dataGridView1.Rows(row).Cells(1).Value <> 0 Then
                minValue = dataGridView1.Rows(row).Cells(1).Value
            End If
        Next
        For row As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(row).Cells(1).Value = minValue Then
                minName1 = dataGridView1.Rows(row).Cells(0).Value.ToString
            End If
        Next
        ' minScore starts at 0 and stays there if column 10 holds only zeros, in which case
        ' minName10 becomes the last row whose score is zero.
        Dim minScore As Double
        For row As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(row).Cells(10).Value <> 0 Then
                minScore = dataGridView1.Rows(row).Cells(10).Value
                Exit For
            End If
        Next
        For row As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(row).Cells(10).Value < minScore And dataGridView1.Rows(row).Cells(10).Value <> 0 Then
                minScore = dataGridView1.Rows(row).Cells(10).Value
            End If
        Next
        For row As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(row).Cells(10).Value = minScore Then
                minName10 = dataGridView1.Rows(row).Cells(0).Value.ToString
            End If
        Next
        ' The four averages come from other methods on the form and are only formatted here, not
        ' checked.
        Dim average1 As Double = FirstListAverage()
        Dim average2 As Double = SecondListAverage()
        Dim average3 As Double = ThirdListAverage()
        Dim average4 As Double = getAVG()

        ' This first line assigns rather than appends, so it replaces any earlier report in
        ' RichTextBox1. The following lines append, placing StringTable fragments between the
        ' values.
        RichTextBox1.Text = StringTable.GetText(-1465097302) & ComboBox1.Text & StringTable.GetText(-1465094879) & maxName1 & StringTable.GetText(-1465094850) & minName1
        RichTextBox1.Text = RichTextBox1.Text & StringTable.GetText(-1465097713) & ComboBox1.Text & StringTable.GetText(-1465094823) & maxName9 & StringTable.GetText(-1465094800) & minName9
        RichTextBox1.Text = RichTextBox1.Text & StringTable.GetText(-1465097713) & ComboBox1.Text & StringTable.GetText(-1465094771) & maxName10 & StringTable.GetText(-1465094738) & minName10
        RichTextBox1.Text = RichTextBox1.Text & StringTable.GetText(-1465096365)
        ' The averages are written with the default Double.ToString, so no rounding or fixed
        ' number of decimals is applied.
        RichTextBox1.Text = RichTextBox1.Text & StringTable.GetText(-1465097713) & ComboBox1.Text & StringTable.GetText(-1465094709) & average1.ToString & StringTable.GetText(-1465094664) & average2.ToString & StringTable.GetText(-1465095135) & average3.ToString & StringTable.GetText(-1465095102) & average4.ToString
    End Sub
    ''' <summary>
    ''' Hands the whole grid to ExportToExcel; which rows and columns are written depends on that
    ''' method.
    ''' </summary>
    Private Sub 导出ToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ExportToExcel(dataGridView1)
    End Sub
End Class
