Imports Microsoft.Office.Interop

Partial Public Class Form1

#Region "计算算术平均数格式化字符类方法"
    ''' <summary>
    ''' Averages column 10 over the rows whose column 0 text matches one of the listed keys, rounded
    ''' to two decimals; for example, values 4, 5 and 5 give 14 / 3 = 4.67.
    ''' </summary>
    Private Function SecondListAverage() As Double
        ' Running total of column 10 over the matched rows. It starts at 0 on each call, so
        ' calling again does not add to an earlier result, and the average reflects only the
        ' grid's contents at the time of the call.
        Dim sum As Double = 0
        ' Number of matched rows, used as the divisor. For example, three matching rows holding
        ' 2.5, 3 and 4 in column 10, plus a fourth row that matches no key, give a sum of 9.5 and
        ' a count of 3, so the method returns 3.17.
        Dim count As Double = 0
        '对保存后的表格遍历
        For row As Integer = 0 To DataGridView1.Rows.Count - 1
            ' The match is on the cell's displayed text, not its stored value, so a change to the
            ' column's format changes which rows match.
            Select Case DataGridView1.Rows(row).Cells(0).FormattedValue
                ' Only the first matching Case runs, so a row is counted at most once even if a
                ' key appeared twice.
                Case StringTable.GetText(-1465090665)
                    ' The cell is converted to Double at run time, so text that is not a number
                    ' throws here.
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    ' Every branch raises sum and count together. A branch that updated only one
                    ' of them would skew the average without raising any error, so a new key needs
                    ' both lines copied with it.
                    count = count + 1
                ' Case expressions are evaluated in order until one equals the cell text. A row
                ' that matches no key therefore calls StringTable.GetText once for each of the 38
                ' cases, and a row that matches calls it only up to its own case.
                Case StringTable.GetText(-1465090656)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090639)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090538)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090622)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090605)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090596)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090579)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090562)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                ' The test is string equality under the project's Option Compare setting. Cell
                ' text with extra leading or trailing spaces, or in any other way unequal to every
                ' key, misses them all and is left out of both totals.
                Case StringTable.GetText(-1465091061)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465091046)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465091029)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465091020)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465091003)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090986)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090975)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                ' All 38 branches run the same body, so the order of the keys changes only how
                ' many GetText calls a row costs, never the sum, the count or the returned
                ' average.
                Case StringTable.GetText(-1465090727)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090958)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090941)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090926)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090915)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090904)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090883)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090868)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090849)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090840)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465090823)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                ' The cell is added to a Double through late binding. Each value enters the sum at
                ' full precision, and only the final quotient is rounded, so rounding errors do
                ' not build up across rows.
                Case StringTable.GetText(-1465091318)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465091301)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465091292)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465091279)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465091266)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465091253)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465091244)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465091227)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465091210)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                Case StringTable.GetText(-1465091189)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
                ' A row whose text matches none of these keys leaves the Select Case without
                ' touching sum or count. Unmatched rows therefore never pull the average down, and
                ' they do not count toward the divisor.
                Case StringTable.GetText(-1465091184)
                    sum = sum + DataGridView1.Rows(row).Cells(10).Value
                    count = count + 1
            End Select
        Next

        ' With no matched rows this is 0 / 0, which gives NaN rather than an error; Math.Round
        ' rounds midpoints to even by default.
        Return Math.Round(sum / count, 2)
    End Function
#End Region

End Class
