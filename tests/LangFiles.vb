Imports System.IO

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

   Public Sub Dispose() Implements IDisposable.Dispose
      Directory.Delete(LangDir, True)
   End Sub
End Class
