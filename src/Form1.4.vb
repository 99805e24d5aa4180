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
    Private Function gu() As Double
        Dim sum As Double = 0, av As Double = 0, t As Integer = 0
        ' Every row of dg is visited, and t counts only the rows that match a name, so unmatched
        ' rows add nothing to either the sum or the divisor.
        For i = 0 To dg.Rows.Count - 1

            ' The match is on FormattedValue, the text the grid displays, so a change to the first
            ' column's display format can stop rows from matching.
            Select Case dg.Rows(i).Cells(0).FormattedValue
                ' All branches have the same body, so their order does not matter. A row is
                ' counted at most once even if a name were listed twice, because Select Case runs
                ' only the first matching branch.
                Case StringTable.GetText(-1465090665)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091167)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091154)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465090538)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465090656)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091137)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465090622)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091128)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465090562)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091061)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091111)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091046)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091029)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091020)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091003)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465090986)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465090605)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465090727)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091094)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465090941)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091079)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465090915)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465090904)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465090883)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465090868)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465090849)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465090840)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465090823)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091318)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091301)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091292)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465090682)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465090525)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091253)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465090516)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091227)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091210)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091189)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091576)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465090499)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091559)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091546)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091529)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091518)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465090423)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091505)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465090357)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091496)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091473)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091464)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091445)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091436)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091419)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091402)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091385)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091376)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091363)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465090772)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091346)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091329)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091826)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091815)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091794)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091777)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
                Case StringTable.GetText(-1465091762)
                    sum += dg.Rows(i).Cells(10).Value : t += 1
            End Select
        Next
        ' With no matching rows, t is 0 and sum is 0. The / operator divides as Double, so 0 / 0
        ' gives NaN rather than raising an error, and NaN is what the function returns.
        av = Round(sum / t, 2)
        Return av
    End Function

End Class
