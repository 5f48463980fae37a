Partial Class frmTranslator
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents stat As System.Windows.Forms.StatusBar
    Friend WithEvents statMain As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ImgList As System.Windows.Forms.ImageList
    Friend WithEvents lvTranslations As System.Windows.Forms.ListView
    Friend WithEvents Lang As System.Windows.Forms.ColumnHeader
    Friend WithEvents English As System.Windows.Forms.ColumnHeader
    Friend WithEvents tbMain As System.Windows.Forms.ToolBar
    Friend WithEvents cFind As System.Windows.Forms.Button
    Friend WithEvents tFind As System.Windows.Forms.TextBox
    Friend WithEvents Sep1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tcNew As System.Windows.Forms.ToolBarButton
    Friend WithEvents tcOpen As System.Windows.Forms.ToolBarButton
    Friend WithEvents tcSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents tcHelp As System.Windows.Forms.ToolBarButton
    Friend WithEvents LangMenu As System.Windows.Forms.ContextMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmTranslator))
        Me.stat = New System.Windows.Forms.StatusBar
        Me.statMain = New System.Windows.Forms.StatusBarPanel
        Me.tbMain = New System.Windows.Forms.ToolBar
        Me.tcNew = New System.Windows.Forms.ToolBarButton
        Me.LangMenu = New System.Windows.Forms.ContextMenu
        Me.tcOpen = New System.Windows.Forms.ToolBarButton
        Me.tcSave = New System.Windows.Forms.ToolBarButton
        Me.Sep1 = New System.Windows.Forms.ToolBarButton
        Me.tcHelp = New System.Windows.Forms.ToolBarButton
        Me.ImgList = New System.Windows.Forms.ImageList(Me.components)
        Me.lvTranslations = New System.Windows.Forms.ListView
        Me.Lang = New System.Windows.Forms.ColumnHeader
        Me.English = New System.Windows.Forms.ColumnHeader
        Me.cFind = New System.Windows.Forms.Button
        Me.tFind = New System.Windows.Forms.TextBox
        CType(Me.statMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'stat
        '
        Me.stat.Location = New System.Drawing.Point(0, 293)
        Me.stat.Name = "stat"
        Me.stat.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.statMain})
        Me.stat.ShowPanels = True
        Me.stat.Size = New System.Drawing.Size(504, 22)
        Me.stat.TabIndex = 0
        '
        'statMain
        '
        Me.statMain.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.statMain.Width = 488
        '
        'tbMain
        '
        Me.tbMain.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tbMain.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tcNew, Me.tcOpen, Me.tcSave, Me.Sep1, Me.tcHelp})
        Me.tbMain.DropDownArrows = True
        Me.tbMain.ImageList = Me.ImgList
        Me.tbMain.Location = New System.Drawing.Point(0, 0)
        Me.tbMain.Name = "tbMain"
        Me.tbMain.ShowToolTips = True
        Me.tbMain.Size = New System.Drawing.Size(504, 28)
        Me.tbMain.TabIndex = 1
        '
        'tcNew
        '
        Me.tcNew.DropDownMenu = Me.LangMenu
        Me.tcNew.ImageIndex = 0
        Me.tcNew.Tag = "New"
        Me.tcNew.ToolTipText = "New Language File"
        '
        'tcOpen
        '
        Me.tcOpen.DropDownMenu = Me.LangMenu
        Me.tcOpen.ImageIndex = 1
        Me.tcOpen.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.tcOpen.Tag = "Open"
        Me.tcOpen.ToolTipText = "Open Language File (Use Pulldown list)"
        '
        'tcSave
        '
        Me.tcSave.ImageIndex = 2
        Me.tcSave.Tag = "Save"
        Me.tcSave.ToolTipText = "Save Language File"
        '
        'Sep1
        '
        Me.Sep1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tcHelp
        '
        Me.tcHelp.ImageIndex = 4
        Me.tcHelp.Tag = "Help"
        Me.tcHelp.ToolTipText = "Help"
        '
        'ImgList
        '
        Me.ImgList.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImgList.ImageStream = CType(resources.GetObject("ImgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImgList.TransparentColor = System.Drawing.Color.White
        '
        'lvTranslations
        '
        Me.lvTranslations.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Lang, Me.English})
        Me.lvTranslations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvTranslations.FullRowSelect = True
        Me.lvTranslations.GridLines = True
        Me.lvTranslations.HideSelection = False
        Me.lvTranslations.LabelEdit = True
        Me.lvTranslations.Location = New System.Drawing.Point(0, 28)
        Me.lvTranslations.MultiSelect = False
        Me.lvTranslations.Name = "lvTranslations"
        Me.lvTranslations.Size = New System.Drawing.Size(504, 265)
        Me.lvTranslations.TabIndex = 2
        Me.lvTranslations.View = System.Windows.Forms.View.Details
        '
        'Lang
        '
        Me.Lang.Text = "Press ENTER to edit entry"
        Me.Lang.Width = 242
        '
        'English
        '
        Me.English.Text = "English"
        Me.English.Width = 237
        '
        'cFind
        '
        Me.cFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cFind.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cFind.ImageIndex = 3
        Me.cFind.ImageList = Me.ImgList
        Me.cFind.Location = New System.Drawing.Point(477, 2)
        Me.cFind.Name = "cFind"
        Me.cFind.Size = New System.Drawing.Size(22, 22)
        Me.cFind.TabIndex = 3
        '
        'tFind
        '
        Me.tFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tFind.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tFind.Location = New System.Drawing.Point(272, 4)
        Me.tFind.Name = "tFind"
        Me.tFind.Size = New System.Drawing.Size(200, 20)
        Me.tFind.TabIndex = 4
        Me.tFind.Text = ""
        '
        'frmTranslator
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(504, 315)
        Me.Controls.Add(Me.tFind)
        Me.Controls.Add(Me.cFind)
        Me.Controls.Add(Me.lvTranslations)
        Me.Controls.Add(Me.tbMain)
        Me.Controls.Add(Me.stat)
        Me.MinimumSize = New System.Drawing.Size(500, 300)
        Me.Name = "frmTranslator"
        Me.Text = "Transleditor"
        CType(Me.statMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
