Imports System.Threading

''' <summary>The program, started once as Sub Main starts it, on a thread of its own; a test runs its steps there.</summary>
Friend Module Program
    Private ReadOnly Started As New ManualResetEvent(False)
    Friend MainWindow As Form1

    Friend Sub Ui(ByVal steps As Action)
        SyncLock Started
            If MainWindow Is Nothing Then
                Dim t As New Thread(Sub()
                                        AddHandler Application.Idle, AddressOf Ready
                                        Module1.Main()
                                    End Sub) With {.IsBackground = True}
                t.SetApartmentState(ApartmentState.STA)
                t.Start()
                Started.WaitOne()
            End If
        End SyncLock
        MainWindow.Invoke(steps)
    End Sub

    Private Sub Ready(ByVal sender As Object, ByVal e As EventArgs)
        RemoveHandler Application.Idle, AddressOf Ready
        MainWindow = IndexViewer.My.MyProject.Forms.Form1 'the running instance: My.Forms is per thread
        Started.Set()
    End Sub
End Module
