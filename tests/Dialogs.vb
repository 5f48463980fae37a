Imports System.Reflection

' Answers the message and input boxes that a call opens, in turn, from a timer that ticks in
' their modal loop: a reply is the button to click in a message box, the text to enter in an
' input box. A box beyond the replies, or whose buttons do not fit the reply, gets its last
' button (No, Cancel or OK), so none is left open.
Public Class Dialogs
   Implements IDisposable

   Public ReadOnly Seen As New List(Of String)   ' "title: message" of each box answered
   Private ReadOnly Replies As Queue(Of String)
   Private Answered As Form
   Private WithEvents Clock As New Timer With {.Interval = 50}

   Public Sub New(ByVal ParamArray Replies() As String)
      Me.Replies = New Queue(Of String)(Replies)
      Clock.Start()
   End Sub

   Private Sub Clock_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Clock.Tick
      For Each Box As Form In Application.OpenForms
         If TypeOf Box Is frmTranslator OrElse Box Is Answered Then Continue For
         Answered = Box
         Dim Reply As String = If(Replies.Count > 0, Replies.Dequeue(), Nothing)
         Dim Input = Box.Controls.OfType(Of TextBox)().FirstOrDefault()
         If Input Is Nothing Then
            Seen.Add(Box.Text & ": " & CStr(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box)))
         Else
            Seen.Add(Box.Text & ": " & Box.Controls.OfType(Of Label)().First().Text)
            Input.Text = Reply
            Reply = If(Reply Is Nothing, "Cancel", "OK")
         End If
         Dim Buttons = Box.Controls.OfType(Of Button)()
         Dim Choice = If(Buttons.FirstOrDefault(Function(B) B.Text = Reply), Buttons.Last())
         Choice.PerformClick()
         Exit For
      Next
   End Sub

   Public Sub Dispose() Implements IDisposable.Dispose
      Clock.Dispose()
   End Sub
End Class
