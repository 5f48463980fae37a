Imports System.IO

' The calls a host program makes: create, read a text, choose a language, list languages.
Public Class HostTests
   Inherits LangFiles

   <Fact>
   Public Sub CreateReadsTheSavedLanguage()
      ' With no saved setting, English is used.
      DeleteSetting(App)
      Assert.Equal("English", New frmTranslator(App).Language)
      SaveSetting(App, "Localisation", "Language", "French")
      Dim T As New frmTranslator(App)
      Assert.Equal("French", T.Language)
      Assert.Equal("Ouvrir", T(1))
   End Sub

   <Fact>
   Public Sub TextsFallBackToEnglish()
      Dim T As New frmTranslator(App)
      T.Language = "French"
      Assert.Equal("Ouvrir", T(1))
      Assert.Equal("Save", T(2))      ' blank in French
      Assert.Equal("Help", T(3))      ' missing in French
      ' Id 4 exists in neither file, so it gives Nothing; the example host stops its loop on this.
      Assert.Null(T(4))
   End Sub

   <Fact>
   Public Sub CustomFileTakesPrecedence()
      Directory.CreateDirectory(Path.Combine(LangDir, "Custom"))
      File.WriteAllLines(Path.Combine(LangDir, "Custom", "French.lang"), {"1=Ouvrir..."})
      Dim T As New frmTranslator(App)
      T.Language = "French"
      Assert.Equal("Ouvrir...", T(1))
      ' A custom file replaces the default French file entirely, so ids missing from it fall back
      ' to English, not to the French file.
      Assert.Equal("New", T(0))       ' the default French file is not read
   End Sub

   <Fact>
   Public Sub ChoosingALanguageIsSaved()
      Dim T As New frmTranslator(App)
      T.Language = "French"
      Assert.Equal("French", GetSetting(App, "Localisation", "Language"))
      ' No Klingon file exists, so English is taken and saved instead.
      T.Language = "Klingon"
      Assert.Equal("English", T.Language)
      Assert.Equal("Open", T(1))
      Assert.Equal("English", GetSetting(App, "Localisation", "Language"))
   End Sub

   <Fact>
   Public Sub LanguagesListsTheLangFiles()
      Dim Names = New frmTranslator(App).Languages
      ' Sorted because the order of the names is not fixed.
      Array.Sort(Names)
      Assert.Equal({"English", "French"}, Names)
   End Sub
End Class
