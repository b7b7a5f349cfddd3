Imports System.Reflection

' Answers the message boxes a job shows, as a person would, and keeps what they said.
Friend Class ModalAnswers
    Implements IDisposable

    Friend ReadOnly Messages As New List(Of String)
    Friend Answer As DialogResult = DialogResult.OK
    Private WithEvents m_Timer As New Timer With {.Interval = 50, .Enabled = True}

    Private Sub m_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
        For Each f As Form In Application.OpenForms
            If f.Modal AndAlso f.GetType().Name = "MessageBoxForm" Then
                Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Messages.Add(If(text Is Nothing, f.Text, CStr(text.GetValue(f))))
                f.DialogResult = Answer
                Exit For
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Timer.Dispose()
    End Sub
End Class
