Imports System.IO
Imports System.Reflection

' The editor window's jobs, each through the form as a host shows it and a user works it.
Public Class EditorTests
   Inherits LangFiles

   <Fact>
   Public Sub OpenShowsTranslationsBesideEnglishSorted()
      SaveSetting(App, "Localisation", "Language", "French")
      ' The list shows the translation first and English second, sorted on the translation; Help
      ' and Save show English because French lacks id 3 and leaves id 2 blank.
      Assert.Equal({"Help|Help", "Nouveau|New", "Ouvrir|Open", "Save|Save"}, Rows(ShowEditor()))
   End Sub

   <Fact>
   Public Sub NewLanguageStartsFromEnglish()
      Dim F = ShowEditor()
      NewLanguage(F, "Dutch")
      Assert.Equal({"Help|Help", "New|New", "Open|Open", "Save|Save"}, Rows(F))
      Assert.Equal("Dutch : [Press ENTER to edit entry]", F.Lang.Text)
      ' The replies go to the boxes in the order they open, so "German" fills the name box and
      ' "Yes" answers the save question, which Seen then holds as its last entry.
      Using D As New Dialogs("German", "Yes")   ' the next new language first asks to save Dutch
         Press(F, F.tcNew)
         Assert.Equal("Unsaved changes: Do you want to save the changes you made?", D.Seen.Last())
      End Using
      ' The Yes answer wrote Dutch into the Custom folder before German replaced it.
      Assert.True(File.Exists(Path.Combine(LangDir, "Custom", "Dutch.lang")))
      AssertClosingAsks(F, "Unsaved changes: Do you want to save the changes you made?")
   End Sub

   <Fact>
   Public Sub NewLanguageNameRules()
      Dim F = ShowEditor()
      Using D As New Dialogs("")
         Press(F, F.tcNew)
         ' An empty name is answered with OK, yet no further box opens, so the new language is
         ' dropped.
         Assert.Single(D.Seen)
      End Using
      Using D As New Dialogs("French", "OK")
         Press(F, F.tcNew)
         ' Seen(0) is the name box, and Seen(1) is the message that rejects the name.
         Assert.Contains("That language is already defined.", D.Seen(1))
      End Using
      ' Each bad name gets a message and then the name box again, so the three rejections and the
      ' closing empty name make 4 name boxes and 3 messages, 7 in all; the long name has 23
      ' characters.
      Using D As New Dialogs("A.B", "OK", "ALanguageNameOverTwenty", "OK", "x/y", "OK", "")
         Press(F, F.tcNew)
         Assert.Contains("Please do not use a 'dot' in the name", D.Seen(1))
         Assert.Contains("Please keep the name under 20 characters", D.Seen(3))
         Assert.Contains("Please keep the name simple (without special characters)", D.Seen(5))
         Assert.Equal(7, D.Seen.Count)
      End Using
      ' The column header has no language prefix, so no new language was taken.
      Assert.Equal("Press ENTER to edit entry", F.Lang.Text)
      Assert.Equal(2, Directory.GetFiles(LangDir, "*.lang").Length)   ' no probe file is left
   End Sub

   <Fact>
   Public Sub OpenLanguageFromThePulldown()
      Dim F = ShowEditor()
      ' The replies go in turn to the message from Open, the name box from New and the save
      ' question that the French item raises.
      Using D As New Dialogs("OK", "Dutch", "Yes")
         Press(F, F.tcOpen)
         Press(F, F.tcNew)
         Raise(F.LangMenu, "OnPopup", EventArgs.Empty)
         ' Dutch is not offered because it has not been saved; the order is sorted here because
         ' the menu's own order is not relied on.
         Assert.Equal({"English", "French"}, F.LangMenu.MenuItems.Cast(Of MenuItem)().Select(Function(M) M.Text).OrderBy(Function(T) T))
         F.LangMenu.MenuItems.Cast(Of MenuItem)().First(Function(M) M.Text = "French").PerformClick()
         Assert.Equal("Translator: Please use the pulldown on this button", D.Seen(0))
         Assert.Equal("Unsaved changes: Do you want to save the changes you made?", D.Seen(2))
      End Using
      Assert.True(File.Exists(Path.Combine(LangDir, "Custom", "Dutch.lang")))
      Assert.Equal({"Help|Help", "Nouveau|New", "Ouvrir|Open", "Save|Save"}, Rows(F))
   End Sub

   <Fact>
   Public Sub EnterEditsTheSelectedTranslation()
      Dim F = ShowEditor()
      F.lvTranslations.Items(0).Selected = True
      Raise(F.lvTranslations, "OnKeyUp", New KeyEventArgs(Keys.Enter))
      ' Mono's ListView keeps the edit box in its item area, a control of its own.
      Dim Items = CType(GetType(ListView).GetField("item_control", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F.lvTranslations), Control)
      Dim Box = Items.Controls.OfType(Of TextBox)().Single(Function(T) T.Visible)
      Box.Text = "Aide"
      ' Enter in the edit box commits the text to the first row, which holds Help.
      Raise(Box, "OnKeyDown", New KeyEventArgs(Keys.Enter))
      Assert.Equal("Aide|Help", Rows(F)(0))
      AssertClosingAsks(F, "Unsaved changes: Do you want to save the changes you made?")
   End Sub

   <Fact>
   Public Sub SaveWritesTheCustomFile()
      Dim F = ShowEditor()
      NewLanguage(F, "Dutch")
      Press(F, F.tcSave)
      Assert.Equal("Done!", F.statMain.Text)
      ' The file holds one "id=text" line per English id, sorted here because only the content is
      ' checked.
      Assert.Equal({"0=New", "1=Open", "2=Save", "3=Help"}, File.ReadAllLines(Path.Combine(LangDir, "Custom", "Dutch.lang")).OrderBy(Function(L) L))
      ' Saving also leaves a Dutch.lang in the main Lang folder.
      Assert.True(File.Exists(Path.Combine(LangDir, "Dutch.lang")))
      AssertClosingAsks(F)
   End Sub

   <Fact>
   Public Sub SaveFailureIsReported()
      ' A folder taking the custom file's name makes the write fail.
      Directory.CreateDirectory(Path.Combine(LangDir, "Custom", "English.lang"))
      Dim F = ShowEditor()
      Using D As New Dialogs("OK")
         Press(F, F.tcSave)
         Assert.Single(D.Seen)
      End Using
      Assert.Equal("Error in saving language file!", F.statMain.Text)
   End Sub

   <Fact>
   Public Sub FindSelectsTheNextMatch()
      Dim F = ShowEditor()                ' Help, New, Open, Save
      F.tFind.Text = "OPEN"
      F.cFind.PerformClick()
      Assert.Equal(2, F.lvTranslations.SelectedIndices(0))
      F.tFind.Text = "h"
      ' The search starts after the selected row 2 and Save has no "h", so it wraps to Help at row
      ' 0.
      Raise(F.tFind, "OnKeyDown", New KeyEventArgs(Keys.Enter))
      Assert.Equal(0, F.lvTranslations.SelectedIndices(0))   ' wrapped past the last row
      F.tFind.Text = "e"
      ' F3 searches again from row 0, and the next row with "e" is New at row 1.
      Raise(F.tFind, "OnKeyDown", New KeyEventArgs(Keys.F3))
      Assert.Equal(1, F.lvTranslations.SelectedIndices(0))
      F.tFind.Text = "zz"
      F.cFind.PerformClick()
      Assert.Equal("'zz' not found", F.statMain.Text)
   End Sub

   <Fact>
   Public Sub ColumnClickTurnsTheOrder()
      Dim F = ShowEditor()
      ' The first column click gives the descending order, and the next click, here on column 0,
      ' gives the ascending order back.
      Raise(F.lvTranslations, "OnColumnClick", New ColumnClickEventArgs(1))
      Assert.Equal({"Save|Save", "Open|Open", "New|New", "Help|Help"}, Rows(F))
      Raise(F.lvTranslations, "OnColumnClick", New ColumnClickEventArgs(0))
      Assert.Equal({"Help|Help", "New|New", "Open|Open", "Save|Save"}, Rows(F))
   End Sub

   <Fact>
   Public Sub CloseHidesAndShowsAgain()
      Dim F = ShowEditor()
      ' Nothing has changed, so closing shows no box.
      AssertClosingAsks(F)
      Assert.False(F.Visible)
      F.Show()
      Assert.True(F.Visible)
      ' The form was only hidden, so its rows are still there when it is shown again.
      Assert.Equal(4, F.lvTranslations.Items.Count)
   End Sub

   <Fact>
   Public Sub ResizeHalvesTheColumns()
      Dim F = ShowEditor()
      F.Width = 700
      ' CInt rounds halves to even, so a list 601 wide gives CInt(300.5) = 300 and a column of
      ' 292.
      Assert.Equal(CInt(F.lvTranslations.Width / 2) - 8, F.English.Width)
      Assert.Equal(F.English.Width, F.Lang.Width)
   End Sub

   <Fact>
   Public Sub HelpShowsTheLanguages()
      Dim F = ShowEditor()
      Using D As New Dialogs("OK")
         Press(F, F.tcHelp)
         Assert.StartsWith("Help: ", D.Seen.Single())
         ' The message lists each language name followed by a line break.
         Assert.Contains("English" & vbCrLf, D.Seen(0))
         Assert.Contains("French" & vbCrLf, D.Seen(0))
      End Using
   End Sub

   ''' <summary>
   ''' The name box gets Name; any other box that opens gets its last button.
   ''' </summary>
   Private Shared Sub NewLanguage(ByVal F As frmTranslator, ByVal Name As String)
      Using D As New Dialogs(Name)
         Press(F, F.tcNew)
      End Using
   End Sub

   ' Closes the editor, answering No to a save question, and checks the boxes it showed.
   Private Shared Sub AssertClosingAsks(ByVal F As frmTranslator, ByVal ParamArray Boxes() As String)
      ' No declines any save question, so closing writes nothing; an empty Boxes means closing
      ' showed no box.
      Using D As New Dialogs("No")
         F.Close()
         Assert.Equal(Boxes, D.Seen)
      End Using
   End Sub
End Class
