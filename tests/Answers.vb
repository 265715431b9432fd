Imports System.Reflection

''' <summary>Answers, in turn, the message boxes that the code under test opens, and keeps their texts.</summary>
Friend Class Answers
    Implements IDisposable

    ''' <summary>
    ''' The timer ticks on the UI thread inside a message box's modal loop, so each box is seen
    ''' while the code under test waits on it.
    ''' </summary>
    Private WithEvents Timer1 As New Timer With {.Interval = 50}
    Private ReadOnly Replies As Queue(Of DialogResult)
    Friend ReadOnly Texts As New List(Of String)

    Friend Sub New(ParamArray replies() As DialogResult)
        Me.Replies = New Queue(Of DialogResult)(replies)
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        For Each f As Form In Application.OpenForms
            ' This matches Mono's internal box type and text field by name. The None check skips a
            ' box that is already answered but not yet closed.
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None Then
                Texts.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                ' Setting DialogResult closes the modal box; once the replies are used up, it
                ' answers OK.
                f.DialogResult = If(Replies.Count > 0, Replies.Dequeue(), DialogResult.OK)
                Exit Sub
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Timer1.Dispose()
    End Sub
End Class
