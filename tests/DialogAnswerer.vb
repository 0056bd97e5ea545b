<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Answers every modal box that the code under test opens, as its user would, and keeps the message
' texts, so that no test waits for a hand. Mono's message box keeps its text in msgbox_text.
Public Class DialogAnswerer
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly mAnswer As Action(Of Form)
    Private WithEvents mTimer As New Timer With {.Interval = 100}

    Public Sub New(Optional ByVal answer As DialogResult = DialogResult.OK)
        Me.New(Sub(box) box.DialogResult = answer)
    End Sub

    Public Sub New(ByVal answer As Action(Of Form))
        mAnswer = answer
        mTimer.Start()
    End Sub

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
            If box.Modal And box.Visible Then
                Dim text = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Messages.Add(If(text Is Nothing, box.Text, CStr(text.GetValue(box))))
                mAnswer(box)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mTimer.Dispose()
    End Sub
End Class
