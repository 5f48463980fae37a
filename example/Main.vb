' The short example host: creates the translator, prints its texts and shows the editor.
Module Main
   Sub Main(ByVal Args() As String)
      Dim T As New frmTranslator("Example")
      Dim Id As Integer

      If Args.Length > 0 Then T.Language = Args(0)
      Console.WriteLine("Language: " & T.Language)
      Console.WriteLine("Languages: " & Join(T.Languages, ", "))
      Do Until T(Id) Is Nothing
         Console.WriteLine(Id & ": " & T(Id))
         Id = Id + 1
      Loop
      T.ShowDialog()
   End Sub
End Module
