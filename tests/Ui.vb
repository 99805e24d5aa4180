Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Runs a test on its own STA thread with a shown Form1, closing each message box it opens.</summary>
Module Ui
    Public MessageBoxes As Integer

    Public Sub WithForm(body As Action(Of Form1))
        Dim failure As Exception = Nothing
        Dim thread As New Thread(
            Sub()
                Dim closer As New System.Windows.Forms.Timer With {.Interval = 100}
                AddHandler closer.Tick,
                    Sub()
                        For Each open As Form In Application.OpenForms.Cast(Of Form).ToArray()
                            If Not TypeOf open Is Form1 Then
                                MessageBoxes += 1
                                open.Close()
                            End If
                        Next
                    End Sub
                closer.Start()
                Using form As New Form1
                    form.Show()
                    Application.DoEvents()
                    Try
                        body(form)
                    Catch ex As Exception
                        failure = ex
                    End Try
                End Using
                closer.Dispose()
            End Sub)
        MessageBoxes = 0
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        thread.Join()
        If failure IsNot Nothing Then
            Throw New Exception(failure.Message, failure)
        End If
    End Sub

    ''' <summary>Calls one of Form1's private members, the way its own handlers call it.</summary>
    Public Function Run(form As Form1, name As String, ParamArray args() As Object) As Object
        Dim types = args.Select(Function(a) a.GetType()).ToArray()
        Try
            Return GetType(Form1).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, types, Nothing).Invoke(form, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    Public Function Table(form As Form1, name As String) As DataTable
        Return GetType(Form1).GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form)
    End Function
End Module
