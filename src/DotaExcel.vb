' Stand-in for the program's hidden string table, which is not part of this source: each key
' gives a placeholder made from the key itself, so distinct keys give distinct texts.
Namespace DotaExcel
    Public Class StringTable
        Public Shared Function GetText(key As Integer) As String
            Return "[" & key & "]"
        End Function
    End Class
End Namespace
