Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(CollectionBehavior.CollectionPerAssembly)>

' Each test starts from the same small Lang folder beside the test program and its own
' application name in the registry.
Public MustInherit Class LangFiles
   Implements IDisposable

   Protected Const App As String = "TranslatorTests"
   Protected ReadOnly LangDir As String = Path.Combine(Application.StartupPath, "Lang")

   Protected Sub New()
      If Directory.Exists(LangDir) Then Directory.Delete(LangDir, True)
      Directory.CreateDirectory(LangDir)
      File.WriteAllLines(Path.Combine(LangDir, "English.lang"), {"0=New", "1=Open", "2=Save", "3=Help"})
      File.WriteAllLines(Path.Combine(LangDir, "French.lang"), {"0=Nouveau", "1=Ouvrir", "2="})
      SaveSetting(App, "Localisation", "Language", "English")
   End Sub

   ' The editor as a host shows it.
   Protected Function ShowEditor() As frmTranslator
      Editor = New frmTranslator(App)
      Editor.Show()
      Return Editor
   End Function
   Private Editor As frmTranslator

   ' Raises a control's event as a user's action does, through its protected On... method.
   Protected Shared Sub Raise(ByVal Target As Object, ByVal Method As String, ByVal e As EventArgs)
      Target.GetType().GetMethod(Method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {e})
   End Sub

   Protected Shared Sub Press(ByVal Editor As frmTranslator, ByVal Button As ToolBarButton)
      Raise(Editor.tbMain, "OnButtonClick", New ToolBarButtonClickEventArgs(Button))
   End Sub

   ' The list's rows as "translation|English", in display order.
   Protected Shared Function Rows(ByVal Editor As frmTranslator) As String()
      Return Editor.lvTranslations.Items.Cast(Of ListViewItem)().Select(Function(LI) LI.Text & "|" & LI.SubItems(1).Text).ToArray()
   End Function

   Public Sub Dispose() Implements IDisposable.Dispose
      If Editor IsNot Nothing Then Editor.Dispose()
      Directory.Delete(LangDir, True)
   End Sub
End Class
