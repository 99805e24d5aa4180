Imports Microsoft.Office.Interop
Imports System
Imports System.Data.OleDb
Imports System.IO.Stream
Imports System.Threading.Thread
Imports VB = Microsoft.VisualBasic
Imports System.Math

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Averages column 10 over the rows whose column 0 text is one of the hero names in the Case
    ''' list below, rounded to two decimals.
    ''' </summary>
    Private Function ThirdListAverage() As Double
        ' sum is a Double so that the final sum / count divides in floating point and each
        ' late-bound addition below lands in a Double. The Round at the end is System.Math.Round
        ' with two digits, which sends an exact midpoint to the even neighbour: an average of
        ' exactly 0.125 returns 0.12, while 0.375 returns 0.38.
        Dim sum As Double = 0, count As Integer = 0
        ' Every row of DataGridView1 is visited, and count counts only the rows that match a name, so unmatched
        ' rows add nothing to either the sum or the divisor.
        For i = 0 To DataGridView1.Rows.Count - 1

            ' The match is on FormattedValue, the text the grid displays, so a change to the first
            ' column's display format can stop rows from matching.
            Select Case DataGridView1.Rows(i).Cells(0).FormattedValue
                ' All branches have the same body, so their order does not matter. A row is
                ' counted at most once even if a name were listed twice, because Select Case runs
                ' only the first matching branch.
                Case StringTable.GetText(-1465090665)
                    ' Cells(10).Value is an Object, so += converts it at run time. An empty cell
                    ' holding Nothing adds 0 but still raises count, which pulls the average down.
                    ' DBNull, or text that is not a number, throws and ends the whole call with no
                    ' result. Example: three matching rows holding 3, 4 and 4 give sum 11 and
                    ' count 3, and 11 / 3 = 3.6667 rounds to 3.67.
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                ' Case expressions are evaluated in order only until one matches. An unmatched row
                ' therefore calls StringTable.GetText once for every branch, all 65 of them, while
                ' a matched row stops at its own branch.
                Case StringTable.GetText(-1465091167)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091154)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465090538)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465090656)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091137)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465090622)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091128)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465090562)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                ' Cells(10) is reached only after a row's name has matched. A grid with fewer than
                ' eleven columns thus runs without error while nothing matches, and fails with an
                ' out-of-range index as soon as the first matching row is found.
                Case StringTable.GetText(-1465091061)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091111)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091046)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091029)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091020)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091003)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465090986)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465090605)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465090727)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091094)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465090941)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091079)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465090915)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465090904)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465090883)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465090868)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465090849)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465090840)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465090823)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091318)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091301)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091292)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                ' sum and count must change together in every body, since the result is their
                ' ratio. A body that raised only one of them would skew the average for every
                ' name, not just its own.
                Case StringTable.GetText(-1465090682)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465090525)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091253)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465090516)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091227)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091210)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091189)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091576)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465090499)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091559)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091546)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091529)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091518)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465090423)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091505)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465090357)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091496)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                ' A new name is added as one more Case with this same body. It changes the result
                ' only for rows whose displayed first-column text equals what GetText returns for
                ' the new key. Because each body names column 10 itself, averaging a different
                ' column means editing every body.
                Case StringTable.GetText(-1465091473)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091464)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091445)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091436)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091419)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091402)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091385)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091376)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091363)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465090772)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091346)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091329)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091826)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091815)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091794)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                Case StringTable.GetText(-1465091777)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
                ' This is the last branch and there is no Case Else. A Case Else placed after it
                ' would run for every row that matched none of the names, so it must leave sum and
                ' count alone unless those rows are meant to join the average.
                Case StringTable.GetText(-1465091762)
                    sum += DataGridView1.Rows(i).Cells(10).Value : count += 1
            End Select
        Next
        ' With no matching rows, count is 0 and sum is 0. The / operator divides as Double, so 0 / 0
        ' gives NaN rather than raising an error, and NaN is what the function returns.
        Return Round(sum / count, 2)
    End Function

End Class
