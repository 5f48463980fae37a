' Loads numbered text entries from "index=text" files in a Lang folder beside the executable,
' serves them to callers by index, and lets the user edit one language's entries in a two-column
' list view. LoadLang always fills TextArray from English first and then overlays the chosen
' language, preferring its copy under Lang\Custom, so any index without a non-blank translation
' keeps its English text. ShowLang and LoadList rebuild the list from the English file, with each
' line's index stored as the item Tag, and SaveLang writes Tag=Text pairs back to Lang\Custom.
' mDirty tracks unsaved edits, and DoDirtyActions offers to save before switching language,
' starting a new one, or closing, which only hides the form.
Imports System.IO


Public Class frmTranslator

   Public Sub New()
      MyBase.New()

      'This call is required by the Windows Form Designer.
      InitializeComponent()

   End Sub

   ' Globals for this form
   Public SatellitePath As String
   ''' <summary>
   ''' Ends with a backslash so later paths append "Lang\..." directly.
   ''' </summary>
   Dim AppPath As String = Application.StartupPath & "\"
   Public EnglishText As String = AppPath & "Lang\English.lang"
   ''' <summary>
   ''' Registry section for GetSetting/SaveSetting; only the constructor taking App assigns it.
   ''' </summary>
   Dim AppName As String                ' Used to save app-specific settings in Registry
   Dim LangName As String = "English"   ' Language in memory

   ''' <summary>
   ''' Indexed by the number before '=' in each file line; gaps between indexes stay Nothing.
   ''' </summary>
   Dim TextArray() As String         ' Language entries
   ''' <summary>
   ''' Set by LoadList and by label edits; cleared by a successful save and by picking a language
   ''' from the menu.
   ''' </summary>
   Dim mDirty As Boolean

   ' Constructor with Application specific name made explicit
   Public Sub New(ByVal App As String)
      ' Builds the controls first, then reads the saved language name (English if none) and loads
      ' it through Init.
      Me.New()

      AppName = App
      LangName = GetSetting(AppName, "Localisation", "Language", "English")
      Init()
   End Sub

  ' Language entries : index/value pair
#Region " Language handling "
   ''' <summary>
   ''' Default property, so callers can write instance(5); an index at or past the array length
   ''' returns Nothing.
   ''' </summary>
   Default Public ReadOnly Property LangText(ByVal Index As Integer) As String
      Get
         If Index < TextArray.GetLength(0) Then
            Return TextArray(Index)
         Else
            Return Nothing
         End If
      End Get
   End Property

   Public Property Language() As String
      Get
         Return LangName
      End Get
      Set(ByVal Value As String)
         ' Accepted only if Lang\<Value>.lang exists, e.g. "French" needs Lang\French.lang; any
         ' other value falls back to English, which is also saved.
         If Array.IndexOf(Languages, Value) > -1 Then
            LoadLang(Value)
            SaveSetting(AppName, "Localisation", "Language", Value)
            LangName = Value
         Else
            LoadLang("English")
            SaveSetting(AppName, "Localisation", "Language", "English")
            LangName = "English"
         End If
      End Set
   End Property

   Public ReadOnly Property Languages() As String()
      Get
         Try
            Dim Dir As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(AppPath & "Lang")
            Dim Fi As FileInfo
            Dim Index As Integer
            ' Sized from one GetFiles call and filled from a second; each entry is the file name
            ' without extension, e.g. "German.lang" gives "German".
            Dim LangList(Dir.GetFiles("*.lang").GetLength(0) - 1) As String
            For Each Fi In Dir.GetFiles("*.lang")
               LangList(Index) = Fi.Name.Substring(0, Len(Fi.Name) - Len(Fi.Extension))
               Index = Index + 1
            Next
            Return LangList
         Catch Ex As Exception
            MsgBox(Ex.Message)
         End Try
         ' Reached only after an exception, so callers get Nothing.
         Return Nothing
      End Get
   End Property

   Private Sub Init()
      ' A one-element array lets UBound work in LoadLangBase before it grows the array.
      ReDim TextArray(0)
      LoadLang(LangName)
   End Sub

   Private Sub frmTranslator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      ShowLang()
   End Sub

   Private Sub frmTranslator_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
      Dim Col As Integer
      ' Each column gets half the list width less 8, e.g. width 400 gives 192 per column.
      Col = CInt(lvTranslations.Width / 2) - 8
      Lang.Width = Col
      English.Width = Col
   End Sub

   Private Sub frmTranslator_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
      ' Closing is cancelled so the same form instance can be shown again after the save prompt.
      e.Cancel = True
      DoDirtyActions()
      Me.Hide()
   End Sub


   ' Fill list with English text
   Private Sub LoadList()
      Dim SR As System.IO.StreamReader
      Dim Data, Eng As String
      Dim LI As ListViewItem

      ' LoadList seeds a new language by copying the English text into both columns, then marks it
      ' dirty so it is offered for saving.
      lvTranslations.Items.Clear()

      Try
         SR = New System.IO.StreamReader(EnglishText)

         Do
            Data = SR.ReadLine
            If Data Is Nothing Then Exit Do

            ' InStr is 1-based, so Substring(InStr) starts just after '='; for "12=Open file"
            ' InStr is 3, Eng is "Open file" and the Tag becomes "12".
            Eng = Data.Substring(InStr(Data, "="))
            LI = lvTranslations.Items.Add(Eng)
            LI.SubItems.Add(Eng)
            LI.Tag = Data.Substring(0, InStr(Data, "=") - 1)
         Loop

         mDirty = True
      Catch Ex As Exception
         MsgBox(Ex.Message)
      Finally
         If Not SR Is Nothing Then SR.Close()
      End Try
      ' Sorting orders rows by the first column's text.
      SortList(SortOrder.Ascending)
   End Sub

   Private Sub ShowLang()
      Dim SR As System.IO.StreamReader
      Dim Data, Eng As String
      Dim LI As ListViewItem

      lvTranslations.Items.Clear()

      Try
         ' ShowLang takes rows and order from the English file but fills the first column from
         ' TextArray at the Tag index, so the current language shows beside English.
         SR = New System.IO.StreamReader(EnglishText)

         Do
            Data = SR.ReadLine
            If Data Is Nothing Then Exit Do

            Eng = Data.Substring(InStr(Data, "="))
            LI = lvTranslations.Items.Add("")
            LI.SubItems.Add(Eng)
            LI.Tag = Data.Substring(0, InStr(Data, "=") - 1)
            LI.Text = TextArray(CInt(LI.Tag.ToString))
         Loop
      Catch Ex As Exception
         MsgBox(Ex.Message)
      Finally
         If Not SR Is Nothing Then SR.Close()
      End Try
      SortList(SortOrder.Ascending)
   End Sub

   Private Sub LoadLang(ByVal Lang As String)
      ' English is loaded first so the overlay only replaces entries the chosen language actually
      ' defines.
      LoadLangBase("English")
      If Lang <> "English" Then LoadLangBase(Lang)
   End Sub

   Private Sub LoadLangBase(ByVal Lang As String)
      Dim Data As String
      Dim Translation As String
      Dim Index As Integer
      Dim AppPathLang As String = AppPath & "Lang\Custom\" & Lang & ".lang"
      Dim SR As StreamReader

      Try
         ' A copy under Lang\Custom wins; otherwise Lang\<Lang>.lang is read.
         Dim FiCurrentCust As New IO.FileInfo(AppPathLang)

         ' If the custom language file exists, load this one otherwise load the "default" lang
         If FiCurrentCust.Exists = False Then AppPathLang = AppPath & "Lang\" & Lang & ".lang"

         SR = New StreamReader(AppPathLang)

         Do
            Data = SR.ReadLine
            If Data Is Nothing Then Exit Do

            Translation = Data.Substring(InStr(Data, "="))
            ' A line may exist with an index but no translation in the custom (or default) language
            ' If this is the case, default to English
            If Len(Trim(Translation)) > 0 Then
               ' Lines with a blank translation are skipped, leaving the English value from the
               ' earlier pass in place.
               Index = CInt(Data.Substring(0, InStr(Data, "=") - 1))
               ' Grows to exactly the largest index seen, e.g. UBound 0 and index 57 gives 58
               ' elements.
               If Index > UBound(TextArray) Then ReDim Preserve TextArray(Index)
               TextArray(Index) = Translation
            End If
         Loop

      Catch Ex As Exception
         MsgBox(Ex.Message)
      Finally
         If Not SR Is Nothing Then SR.Close()
      End Try
   End Sub

   Private Sub DoDirtyActions()
      ' No prompt unless there are unsaved changes.
      If mDirty = False Then Exit Sub

      If MsgBox("Do you want to save the changes you made?", MsgBoxStyle.YesNo, "Unsaved changes") = MsgBoxResult.Yes Then
         ' Saves under the current LangName, so callers must run this before changing LangName.
         SaveLang(LangName)
      End If
   End Sub

   Private Sub SaveLang(ByVal LanguageName As String)
      Dim DirInfo As System.IO.DirectoryInfo
      Dim SW As System.IO.StreamWriter
      Dim LI As ListViewItem

      Try
         DirInfo = New System.IO.DirectoryInfo(AppPath & "Lang\Custom")
         If Not DirInfo.Exists Then DirInfo.Create()
         ' Overwrites any previous custom file, written as UTF-8.
         SW = New StreamWriter(AppPath & "Lang\Custom" & "\" & LanguageName & ".lang", False, System.Text.Encoding.UTF8)
         For Each LI In lvTranslations.Items
            ' Same Tag=Text format that LoadLangBase reads back.
            SW.WriteLine(LI.Tag.ToString & "=" & LI.Text)
         Next
         SW.Close()

         ' Opening in append mode and closing at once creates an empty Lang\<name>.lang if absent
         ' without altering an existing one, so the language appears in Languages.
         SW = New StreamWriter(AppPath & "Lang" & "\" & LanguageName & ".lang", True)
         SW.Close()

         statMain.Text = "Done!"
         mDirty = False

      Catch Ex As Exception
         MsgBox(Ex.Message)
         statMain.Text = "Error in saving language file!"
      End Try
   End Sub

   Private Sub tbMain_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbMain.ButtonClick
      Dim Cmd As String
      Dim Newlang As String
      Dim HelpText As String
      Dim LangList() As String
      Dim I As Integer


      ' Toolbar buttons are told apart by their Tag string.
      Cmd = e.Button.Tag

      Select Case Cmd
         Case "New"
            Newlang = AskForLangName()
            If Len(Newlang) > 0 Then
               ' Offers to save the old language before LangName is replaced.
               DoDirtyActions()
               LangName = Newlang
               Lang.Text = LangName & " : [Press ENTER to edit entry]"
               LoadList()
            End If
         Case "Open"
            MsgBox("Please use the pulldown on this button")
         Case "Save"
            SaveLang(LangName)
         Case "Help"
            ' Help lists the available languages one per line.
            LangList = Languages
            For I = 0 To UBound(LangList)
               HelpText = HelpText & LangList(I) & vbCrLf
            Next
            MsgBox(HelpText, MsgBoxStyle.Information, "Help")
      End Select
   End Sub

   Private Sub LangMenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles LangMenu.Popup
      Dim I As Integer
      Dim Item As MenuItem
      Dim LangList() As String

      ' Rebuilt on every popup so newly created languages appear, each fresh item getting its own
      ' Click handler.
      LangMenu.MenuItems.Clear()

      LangList = Languages
      For I = 0 To UBound(LangList)
         Item = LangMenu.MenuItems.Add(LangList(I))
         AddHandler Item.Click, AddressOf LangMenu_Click
      Next
   End Sub

   Private Sub LangMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      Dim Item As MenuItem

      Item = CType(sender, MenuItem)
      ' Choosing the already loaded language skips the prompt, reloads it from disk and discards
      ' edits.
      If Item.Text <> LangName Then DoDirtyActions()
      LangName = Item.Text
      LoadLang(LangName)
      ShowLang()
      mDirty = False
   End Sub

   Private Function AskForLangName() As String
      Dim Load As Boolean
      Dim Dialog, Newlang As String
      Dim FiNewLang As IO.FileInfo
      Dim SW As IO.StreamWriter


      Do
         Dialog = ""
         ' A blank answer returns Nothing; callers test Len, which is 0 for Nothing.
         Newlang = Trim(InputBox("What do you want to call the language?"))
         If Len(Newlang) = 0 Then Exit Function

         Try
            FiNewLang = New IO.FileInfo(AppPath & "Lang\" & Newlang & ".lang")
            If FiNewLang.Exists = True Then
               MsgBox("That language is already defined." & vbCrLf)
               Exit Function
            End If

            ' Creating and deleting the file tests whether the name is usable as a file name; a
            ' failure adds the message in the Catch.
            SW = New StreamWriter(AppPath & "Lang\" & Newlang & ".lang")
            SW.Close()
            FiNewLang.Delete()
            FiNewLang = Nothing
            SW = Nothing
            Load = True
         Catch Ex As Exception
            Dialog = Dialog & "Please keep the name simple (without special characters)"
         End Try
         ' Length and dot checks run after the file test and reset Load so the loop asks again.
         If Len(Newlang) > 20 Then
            Dialog = Dialog & "Please keep the name under 20 characters" & vbCrLf
            Load = False
         End If
         If InStr(Newlang, ".") > 0 Then
            Dialog = Dialog & "Please do not use a 'dot' in the name" & vbCrLf
            Load = False
         End If
         If Len(Dialog) > 0 Then MsgBox(Dialog, MsgBoxStyle.Exclamation, "Invalid Language name")
      Loop Until Load


      Return Newlang
   End Function

   Private Sub lvTranslations_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvTranslations.KeyUp
      If e.KeyCode = Keys.Enter Then
         With lvTranslations
            If .SelectedItems.Count = 0 Then Exit Sub
            ' Enter opens the selected row's first column for editing.
            .SelectedItems(0).BeginEdit()
         End With
      End If
   End Sub
#End Region

#Region " Find command handling "
   Private Sub cFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cFind.Click
      FindText()
   End Sub


   Private Sub FindText()
      Dim FromPos, I As Integer
      Dim Text As String

      If Len(tFind.Text) = 0 Then Exit Sub
      With lvTranslations
         If .Items.Count < 1 Then Exit Sub

         ' Searching starts after the selected row, wrapping to 0 from the last row; e.g. with 10
         ' rows and row 9 selected, FromPos is 0.
         If .SelectedItems.Count = 0 Then
            FromPos = 0
         Else
            FromPos = .SelectedItems(0).Index
            If .Items.Count - 1 > FromPos Then
               FromPos = FromPos + 1
            Else
               FromPos = 0
            End If
         End If

         Text = tFind.Text

         ' First pass runs to the end, second from 0 through FromPos; matching is case-insensitive
         ' and checks only the first column.
         For I = FromPos To .Items.Count - 1
            If InStr(.Items(I).Text, Text, CompareMethod.Text) > 0 Then
               .Items(I).Selected = True
               .EnsureVisible(I)
               Exit Sub
            End If
         Next

         For I = 0 To FromPos
            If InStr(.Items(I).Text, Text, CompareMethod.Text) > 0 Then
               .Items(I).Selected = True
               .EnsureVisible(I)
               Exit Sub
            End If
         Next
         ' Beeps and reports in the status bar when neither pass matches.
         Beep()
         Me.statMain.Text = "'" & tFind.Text & "' not found"
      End With
   End Sub

   Private Sub lvTranslations_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvTranslations.ColumnClick
      With lvTranslations
         ' Any column click toggles the direction.
         If .Sorting = SortOrder.Ascending Then
            SortList(SortOrder.Descending)
         Else
            SortList(SortOrder.Ascending)
         End If
      End With
   End Sub

   Private Sub SortList(ByVal Order As SortOrder)
      With lvTranslations
         .Sorting = SortOrder.None
         .Sorting = Order
         .Sort()
      End With
   End Sub

   Private Sub lvTranslations_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles lvTranslations.AfterLabelEdit
      ' Any finished label edit marks the list unsaved, whether or not the text changed.
      mDirty = True
   End Sub
#End Region

   Private Sub tFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tFind.KeyDown
      Select Case e.KeyCode
         ' Enter and F3 both search onward from the selected row, so repeated presses step through
         ' matches.
         Case Keys.Enter
            FindText()
         Case Keys.F3
            FindText()
      End Select
   End Sub
End Class
