' Answers the modal dialogs a test meets: message boxes get the next queued reply (Yes when none
' is queued) and their text is kept; another modal form goes to the handler queued for its name,
' run after this tick so that the dialogs it opens are answered too.
Imports System.Reflection

Public Module Dialogs
    Public Seen As New List(Of String)
    Public Replies As New Queue(Of DialogResult)
    Public Handlers As New Dictionary(Of String, Action(Of Form))

    Public Sub Reset()
        Seen.Clear()
        Replies.Clear()
        Handlers.Clear()
    End Sub

    Public Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not f.Visible OrElse Not f.Modal Then Continue For
            If f.GetType.Name = "MessageBoxForm" Then
                Dim text As FieldInfo = f.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                Seen.Add(CStr(text.GetValue(f)))
                f.DialogResult = If(Replies.Count > 0, Replies.Dequeue, DialogResult.Yes)
            ElseIf Handlers.ContainsKey(f.Name) Then
                Dim handler As Action(Of Form) = Handlers(f.Name)
                Handlers.Remove(f.Name)
                f.BeginInvoke(handler, f)
            End If
        Next
    End Sub

    Public Function SawMessage(ByVal part As String) As Boolean
        Return Seen.Any(Function(s) s.Contains(part))
    End Function
End Module
