<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FoFmgsys
    Inherits System.Windows.Forms.Form

  'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Windows フォーム デザイナに必要です。
  Private components As System.ComponentModel.IContainer

  'メモ: 以下のプロシージャは Windows フォーム デザイナに必要です。
  'Windows フォーム デザイナを使用して変更できます。  
  'コード エディタを使って変更しないでください。
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FoFmgsys))
    Me.GRP_GroupBox = New System.Windows.Forms.GroupBox()
    Me.BTN_Yubin = New System.Windows.Forms.Button()
    Me.LST_Index = New System.Windows.Forms.ListBox()
    Me.BTN_Save = New System.Windows.Forms.Button()
    Me.BTN_Del = New System.Windows.Forms.Button()
    Me.BTN_Add = New System.Windows.Forms.Button()
    Me.BTN_ReSearch = New System.Windows.Forms.Button()
    Me.LST_List = New System.Windows.Forms.ListBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.TXT_SKey2 = New System.Windows.Forms.TextBox()
    Me.TXT_SKey1 = New System.Windows.Forms.TextBox()
    Me.CHK_SCheck = New System.Windows.Forms.CheckBox()
    Me.PNL_Panel = New System.Windows.Forms.Panel()
    Me.WEB_Browser = New System.Windows.Forms.WebBrowser()
    Me.BTN_NewFolder = New System.Windows.Forms.Button()
    Me.BTN_Top = New System.Windows.Forms.Button()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.LAB_Dir = New System.Windows.Forms.Label()
    Me.BTN_MyData = New System.Windows.Forms.Button()
    Me.BTN_MyDocuments = New System.Windows.Forms.Button()
    Me.BTN_MyComputer = New System.Windows.Forms.Button()
    Me.BTN_Chenge = New System.Windows.Forms.Button()
    Me.BTN_Back = New System.Windows.Forms.Button()
    Me.TAB_Control = New System.Windows.Forms.TabControl()
    Me.TAB_Page1 = New System.Windows.Forms.TabPage()
    Me.TXT_KData6 = New System.Windows.Forms.TextBox()
    Me.Label13 = New System.Windows.Forms.Label()
    Me.TXT_KData5 = New System.Windows.Forms.TextBox()
    Me.Label12 = New System.Windows.Forms.Label()
    Me.Label11 = New System.Windows.Forms.Label()
    Me.BTN_Pictuer = New System.Windows.Forms.Button()
    Me.PIC_Picture = New System.Windows.Forms.PictureBox()
    Me.BTN_Url = New System.Windows.Forms.Button()
    Me.TXT_KData4 = New System.Windows.Forms.TextBox()
    Me.TXT_KData3 = New System.Windows.Forms.TextBox()
    Me.Label10 = New System.Windows.Forms.Label()
    Me.TXT_KData2 = New System.Windows.Forms.TextBox()
    Me.Label9 = New System.Windows.Forms.Label()
    Me.TXT_KData1 = New System.Windows.Forms.TextBox()
    Me.Label8 = New System.Windows.Forms.Label()
    Me.TXT_KKey3 = New System.Windows.Forms.TextBox()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.TXT_KKey2 = New System.Windows.Forms.TextBox()
    Me.TXT_KKey1 = New System.Windows.Forms.TextBox()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.LAB_Id1 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.TAB_Page2 = New System.Windows.Forms.TabPage()
    Me.Label20 = New System.Windows.Forms.Label()
    Me.TXT_EData5 = New System.Windows.Forms.TextBox()
    Me.Label19 = New System.Windows.Forms.Label()
    Me.TXT_EData4 = New System.Windows.Forms.TextBox()
    Me.Label16 = New System.Windows.Forms.Label()
    Me.TXT_EData3 = New System.Windows.Forms.TextBox()
    Me.Label18 = New System.Windows.Forms.Label()
    Me.Label17 = New System.Windows.Forms.Label()
    Me.TXT_EData2 = New System.Windows.Forms.TextBox()
    Me.TXT_EData1 = New System.Windows.Forms.TextBox()
    Me.Label15 = New System.Windows.Forms.Label()
    Me.LAB_Id2 = New System.Windows.Forms.Label()
    Me.Label14 = New System.Windows.Forms.Label()
    Me.GRP_GroupBox.SuspendLayout()
    Me.PNL_Panel.SuspendLayout()
    Me.TAB_Control.SuspendLayout()
    Me.TAB_Page1.SuspendLayout()
    CType(Me.PIC_Picture, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.TAB_Page2.SuspendLayout()
    Me.SuspendLayout()
    '
    'GRP_GroupBox
    '
    Me.GRP_GroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.GRP_GroupBox.Controls.Add(Me.BTN_Yubin)
    Me.GRP_GroupBox.Controls.Add(Me.LST_Index)
    Me.GRP_GroupBox.Controls.Add(Me.BTN_Save)
    Me.GRP_GroupBox.Controls.Add(Me.BTN_Del)
    Me.GRP_GroupBox.Controls.Add(Me.BTN_Add)
    Me.GRP_GroupBox.Controls.Add(Me.BTN_ReSearch)
    Me.GRP_GroupBox.Controls.Add(Me.LST_List)
    Me.GRP_GroupBox.Controls.Add(Me.Label2)
    Me.GRP_GroupBox.Controls.Add(Me.Label1)
    Me.GRP_GroupBox.Controls.Add(Me.TXT_SKey2)
    Me.GRP_GroupBox.Controls.Add(Me.TXT_SKey1)
    Me.GRP_GroupBox.Controls.Add(Me.CHK_SCheck)
    Me.GRP_GroupBox.Location = New System.Drawing.Point(-1, 1)
    Me.GRP_GroupBox.Margin = New System.Windows.Forms.Padding(4)
    Me.GRP_GroupBox.Name = "GRP_GroupBox"
    Me.GRP_GroupBox.Padding = New System.Windows.Forms.Padding(4)
    Me.GRP_GroupBox.Size = New System.Drawing.Size(320, 694)
    Me.GRP_GroupBox.TabIndex = 0
    Me.GRP_GroupBox.TabStop = False
    Me.GRP_GroupBox.Text = "検索"
    '
    'BTN_Yubin
    '
    Me.BTN_Yubin.AutoSize = True
    Me.BTN_Yubin.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.BTN_Yubin.Location = New System.Drawing.Point(112, 12)
    Me.BTN_Yubin.Name = "BTN_Yubin"
    Me.BTN_Yubin.Size = New System.Drawing.Size(115, 27)
    Me.BTN_Yubin.TabIndex = 24
    Me.BTN_Yubin.Text = "郵便番号取込"
    Me.BTN_Yubin.UseVisualStyleBackColor = True
    '
    'LST_Index
    '
    Me.LST_Index.FormattingEnabled = True
    Me.LST_Index.ItemHeight = 16
    Me.LST_Index.Location = New System.Drawing.Point(98, 58)
    Me.LST_Index.Name = "LST_Index"
    Me.LST_Index.Size = New System.Drawing.Size(79, 20)
    Me.LST_Index.TabIndex = 23
    Me.LST_Index.TabStop = False
    Me.LST_Index.Visible = False
    '
    'BTN_Save
    '
    Me.BTN_Save.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.BTN_Save.AutoSize = True
    Me.BTN_Save.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.BTN_Save.Location = New System.Drawing.Point(166, 663)
    Me.BTN_Save.Name = "BTN_Save"
    Me.BTN_Save.Size = New System.Drawing.Size(146, 27)
    Me.BTN_Save.TabIndex = 22
    Me.BTN_Save.Text = "データ保存／復元"
    Me.BTN_Save.UseVisualStyleBackColor = True
    '
    'BTN_Del
    '
    Me.BTN_Del.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.BTN_Del.AutoSize = True
    Me.BTN_Del.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.BTN_Del.Location = New System.Drawing.Point(75, 663)
    Me.BTN_Del.Name = "BTN_Del"
    Me.BTN_Del.Size = New System.Drawing.Size(62, 27)
    Me.BTN_Del.TabIndex = 21
    Me.BTN_Del.Text = "削除"
    Me.BTN_Del.UseVisualStyleBackColor = True
    '
    'BTN_Add
    '
    Me.BTN_Add.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.BTN_Add.AutoSize = True
    Me.BTN_Add.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.BTN_Add.Location = New System.Drawing.Point(7, 663)
    Me.BTN_Add.Name = "BTN_Add"
    Me.BTN_Add.Size = New System.Drawing.Size(62, 27)
    Me.BTN_Add.TabIndex = 20
    Me.BTN_Add.Text = "追加"
    Me.BTN_Add.UseVisualStyleBackColor = True
    '
    'BTN_ReSearch
    '
    Me.BTN_ReSearch.AutoSize = True
    Me.BTN_ReSearch.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.BTN_ReSearch.Location = New System.Drawing.Point(233, 12)
    Me.BTN_ReSearch.Name = "BTN_ReSearch"
    Me.BTN_ReSearch.Size = New System.Drawing.Size(80, 27)
    Me.BTN_ReSearch.TabIndex = 19
    Me.BTN_ReSearch.Text = "再表示"
    Me.BTN_ReSearch.UseVisualStyleBackColor = True
    '
    'LST_List
    '
    Me.LST_List.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.LST_List.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.LST_List.FormattingEnabled = True
    Me.LST_List.ImeMode = System.Windows.Forms.ImeMode.Off
    Me.LST_List.ItemHeight = 16
    Me.LST_List.Location = New System.Drawing.Point(8, 110)
    Me.LST_List.Margin = New System.Windows.Forms.Padding(4)
    Me.LST_List.Name = "LST_List"
    Me.LST_List.Size = New System.Drawing.Size(305, 548)
    Me.LST_List.TabIndex = 5
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(184, 58)
    Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(128, 16)
    Me.Label2.TabIndex = 4
    Me.Label2.Text = "管理／TEL／Mail"
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(10, 58)
    Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(40, 16)
    Me.Label1.TabIndex = 3
    Me.Label1.Text = "名称"
    '
    'TXT_SKey2
    '
    Me.TXT_SKey2.ImeMode = System.Windows.Forms.ImeMode.Off
    Me.TXT_SKey2.Location = New System.Drawing.Point(184, 81)
    Me.TXT_SKey2.Margin = New System.Windows.Forms.Padding(4)
    Me.TXT_SKey2.MaxLength = 0
    Me.TXT_SKey2.Name = "TXT_SKey2"
    Me.TXT_SKey2.Size = New System.Drawing.Size(128, 23)
    Me.TXT_SKey2.TabIndex = 2
    '
    'TXT_SKey1
    '
    Me.TXT_SKey1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
    Me.TXT_SKey1.Location = New System.Drawing.Point(7, 81)
    Me.TXT_SKey1.Margin = New System.Windows.Forms.Padding(4)
    Me.TXT_SKey1.MaxLength = 0
    Me.TXT_SKey1.Name = "TXT_SKey1"
    Me.TXT_SKey1.Size = New System.Drawing.Size(169, 23)
    Me.TXT_SKey1.TabIndex = 1
    '
    'CHK_SCheck
    '
    Me.CHK_SCheck.AutoSize = True
    Me.CHK_SCheck.Location = New System.Drawing.Point(13, 36)
    Me.CHK_SCheck.Margin = New System.Windows.Forms.Padding(4)
    Me.CHK_SCheck.Name = "CHK_SCheck"
    Me.CHK_SCheck.Size = New System.Drawing.Size(107, 20)
    Me.CHK_SCheck.TabIndex = 0
    Me.CHK_SCheck.TabStop = False
    Me.CHK_SCheck.Text = "お知らせ日"
    Me.CHK_SCheck.UseVisualStyleBackColor = True
    '
    'PNL_Panel
    '
    Me.PNL_Panel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.PNL_Panel.BackColor = System.Drawing.SystemColors.Control
    Me.PNL_Panel.Controls.Add(Me.WEB_Browser)
    Me.PNL_Panel.Controls.Add(Me.BTN_NewFolder)
    Me.PNL_Panel.Controls.Add(Me.BTN_Top)
    Me.PNL_Panel.Controls.Add(Me.Label4)
    Me.PNL_Panel.Controls.Add(Me.LAB_Dir)
    Me.PNL_Panel.Controls.Add(Me.BTN_MyData)
    Me.PNL_Panel.Controls.Add(Me.BTN_MyDocuments)
    Me.PNL_Panel.Controls.Add(Me.BTN_MyComputer)
    Me.PNL_Panel.Controls.Add(Me.BTN_Chenge)
    Me.PNL_Panel.Controls.Add(Me.BTN_Back)
    Me.PNL_Panel.Controls.Add(Me.TAB_Control)
    Me.PNL_Panel.Location = New System.Drawing.Point(322, 1)
    Me.PNL_Panel.Margin = New System.Windows.Forms.Padding(4)
    Me.PNL_Panel.Name = "PNL_Panel"
    Me.PNL_Panel.Size = New System.Drawing.Size(695, 694)
    Me.PNL_Panel.TabIndex = 1
    '
    'WEB_Browser
    '
    Me.WEB_Browser.AllowWebBrowserDrop = False
    Me.WEB_Browser.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.WEB_Browser.IsWebBrowserContextMenuEnabled = False
    Me.WEB_Browser.Location = New System.Drawing.Point(345, 110)
    Me.WEB_Browser.MinimumSize = New System.Drawing.Size(20, 20)
    Me.WEB_Browser.Name = "WEB_Browser"
    Me.WEB_Browser.Size = New System.Drawing.Size(343, 580)
    Me.WEB_Browser.TabIndex = 28
    Me.WEB_Browser.WebBrowserShortcutsEnabled = False
    '
    'BTN_NewFolder
    '
    Me.BTN_NewFolder.AutoSize = True
    Me.BTN_NewFolder.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.BTN_NewFolder.Location = New System.Drawing.Point(345, 30)
    Me.BTN_NewFolder.Name = "BTN_NewFolder"
    Me.BTN_NewFolder.Size = New System.Drawing.Size(107, 26)
    Me.BTN_NewFolder.TabIndex = 27
    Me.BTN_NewFolder.Text = "フォルダ作成"
    Me.BTN_NewFolder.UseVisualStyleBackColor = True
    '
    'BTN_Top
    '
    Me.BTN_Top.AutoSize = True
    Me.BTN_Top.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.BTN_Top.Location = New System.Drawing.Point(345, 58)
    Me.BTN_Top.Name = "BTN_Top"
    Me.BTN_Top.Size = New System.Drawing.Size(51, 26)
    Me.BTN_Top.TabIndex = 26
    Me.BTN_Top.Text = "トップ"
    Me.BTN_Top.UseVisualStyleBackColor = True
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label4.Location = New System.Drawing.Point(345, 89)
    Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(341, 12)
    Me.Label4.TabIndex = 25
    Me.Label4.Text = "下の枠内で右クリックするとサイドメニューが表示されます。"
    '
    'LAB_Dir
    '
    Me.LAB_Dir.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.LAB_Dir.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.LAB_Dir.Location = New System.Drawing.Point(459, 4)
    Me.LAB_Dir.Name = "LAB_Dir"
    Me.LAB_Dir.Size = New System.Drawing.Size(229, 25)
    Me.LAB_Dir.TabIndex = 24
    Me.LAB_Dir.Text = "12345689012345678901234567890123456789012345648979013006"
    '
    'BTN_MyData
    '
    Me.BTN_MyData.AutoSize = True
    Me.BTN_MyData.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.BTN_MyData.Location = New System.Drawing.Point(345, 3)
    Me.BTN_MyData.Name = "BTN_MyData"
    Me.BTN_MyData.Size = New System.Drawing.Size(107, 26)
    Me.BTN_MyData.TabIndex = 23
    Me.BTN_MyData.Text = "マイデータ"
    Me.BTN_MyData.UseVisualStyleBackColor = True
    '
    'BTN_MyDocuments
    '
    Me.BTN_MyDocuments.AutoSize = True
    Me.BTN_MyDocuments.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.BTN_MyDocuments.Location = New System.Drawing.Point(576, 30)
    Me.BTN_MyDocuments.Name = "BTN_MyDocuments"
    Me.BTN_MyDocuments.Size = New System.Drawing.Size(111, 26)
    Me.BTN_MyDocuments.TabIndex = 22
    Me.BTN_MyDocuments.Text = "マイドキュメント"
    Me.BTN_MyDocuments.UseVisualStyleBackColor = True
    '
    'BTN_MyComputer
    '
    Me.BTN_MyComputer.AutoSize = True
    Me.BTN_MyComputer.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.BTN_MyComputer.Location = New System.Drawing.Point(576, 58)
    Me.BTN_MyComputer.Name = "BTN_MyComputer"
    Me.BTN_MyComputer.Size = New System.Drawing.Size(111, 26)
    Me.BTN_MyComputer.TabIndex = 21
    Me.BTN_MyComputer.Text = "マイコンピュータ"
    Me.BTN_MyComputer.UseVisualStyleBackColor = True
    '
    'BTN_Chenge
    '
    Me.BTN_Chenge.AutoSize = True
    Me.BTN_Chenge.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.BTN_Chenge.Location = New System.Drawing.Point(458, 58)
    Me.BTN_Chenge.Name = "BTN_Chenge"
    Me.BTN_Chenge.Size = New System.Drawing.Size(63, 26)
    Me.BTN_Chenge.TabIndex = 20
    Me.BTN_Chenge.Text = "表示切替"
    Me.BTN_Chenge.UseVisualStyleBackColor = True
    '
    'BTN_Back
    '
    Me.BTN_Back.AutoSize = True
    Me.BTN_Back.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.BTN_Back.Location = New System.Drawing.Point(401, 58)
    Me.BTN_Back.Name = "BTN_Back"
    Me.BTN_Back.Size = New System.Drawing.Size(51, 26)
    Me.BTN_Back.TabIndex = 19
    Me.BTN_Back.Text = "戻る"
    Me.BTN_Back.UseVisualStyleBackColor = True
    '
    'TAB_Control
    '
    Me.TAB_Control.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.TAB_Control.Controls.Add(Me.TAB_Page1)
    Me.TAB_Control.Controls.Add(Me.TAB_Page2)
    Me.TAB_Control.Location = New System.Drawing.Point(0, 5)
    Me.TAB_Control.Margin = New System.Windows.Forms.Padding(4)
    Me.TAB_Control.Name = "TAB_Control"
    Me.TAB_Control.SelectedIndex = 0
    Me.TAB_Control.Size = New System.Drawing.Size(341, 690)
    Me.TAB_Control.TabIndex = 0
    '
    'TAB_Page1
    '
    Me.TAB_Page1.Controls.Add(Me.TXT_KData6)
    Me.TAB_Page1.Controls.Add(Me.Label13)
    Me.TAB_Page1.Controls.Add(Me.TXT_KData5)
    Me.TAB_Page1.Controls.Add(Me.Label12)
    Me.TAB_Page1.Controls.Add(Me.Label11)
    Me.TAB_Page1.Controls.Add(Me.BTN_Pictuer)
    Me.TAB_Page1.Controls.Add(Me.PIC_Picture)
    Me.TAB_Page1.Controls.Add(Me.BTN_Url)
    Me.TAB_Page1.Controls.Add(Me.TXT_KData4)
    Me.TAB_Page1.Controls.Add(Me.TXT_KData3)
    Me.TAB_Page1.Controls.Add(Me.Label10)
    Me.TAB_Page1.Controls.Add(Me.TXT_KData2)
    Me.TAB_Page1.Controls.Add(Me.Label9)
    Me.TAB_Page1.Controls.Add(Me.TXT_KData1)
    Me.TAB_Page1.Controls.Add(Me.Label8)
    Me.TAB_Page1.Controls.Add(Me.TXT_KKey3)
    Me.TAB_Page1.Controls.Add(Me.Label7)
    Me.TAB_Page1.Controls.Add(Me.TXT_KKey2)
    Me.TAB_Page1.Controls.Add(Me.TXT_KKey1)
    Me.TAB_Page1.Controls.Add(Me.Label6)
    Me.TAB_Page1.Controls.Add(Me.Label5)
    Me.TAB_Page1.Controls.Add(Me.LAB_Id1)
    Me.TAB_Page1.Controls.Add(Me.Label3)
    Me.TAB_Page1.Location = New System.Drawing.Point(4, 26)
    Me.TAB_Page1.Margin = New System.Windows.Forms.Padding(4)
    Me.TAB_Page1.Name = "TAB_Page1"
    Me.TAB_Page1.Padding = New System.Windows.Forms.Padding(4)
    Me.TAB_Page1.Size = New System.Drawing.Size(333, 660)
    Me.TAB_Page1.TabIndex = 0
    Me.TAB_Page1.Text = "基本"
    Me.TAB_Page1.UseVisualStyleBackColor = True
    '
    'TXT_KData6
    '
    Me.TXT_KData6.ImeMode = System.Windows.Forms.ImeMode.Off
    Me.TXT_KData6.Location = New System.Drawing.Point(233, 4)
    Me.TXT_KData6.MaxLength = 10
    Me.TXT_KData6.Name = "TXT_KData6"
    Me.TXT_KData6.Size = New System.Drawing.Size(97, 23)
    Me.TXT_KData6.TabIndex = 23
    Me.TXT_KData6.Text = "2014.01.02"
    Me.TXT_KData6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label13
    '
    Me.Label13.AutoSize = True
    Me.Label13.Location = New System.Drawing.Point(139, 7)
    Me.Label13.Name = "Label13"
    Me.Label13.Size = New System.Drawing.Size(88, 16)
    Me.Label13.TabIndex = 22
    Me.Label13.Text = "お知らせ日"
    '
    'TXT_KData5
    '
    Me.TXT_KData5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.TXT_KData5.ImeMode = System.Windows.Forms.ImeMode.Hiragana
    Me.TXT_KData5.Location = New System.Drawing.Point(6, 394)
    Me.TXT_KData5.MaxLength = 0
    Me.TXT_KData5.Multiline = True
    Me.TXT_KData5.Name = "TXT_KData5"
    Me.TXT_KData5.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.TXT_KData5.Size = New System.Drawing.Size(324, 260)
    Me.TXT_KData5.TabIndex = 21
    Me.TXT_KData5.Text = "012-345-6789"
    '
    'Label12
    '
    Me.Label12.AutoSize = True
    Me.Label12.Location = New System.Drawing.Point(3, 375)
    Me.Label12.Name = "Label12"
    Me.Label12.Size = New System.Drawing.Size(56, 16)
    Me.Label12.TabIndex = 20
    Me.Label12.Text = "備考欄"
    '
    'Label11
    '
    Me.Label11.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label11.Location = New System.Drawing.Point(3, 265)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(80, 106)
    Me.Label11.TabIndex = 19
    Me.Label11.Text = "画像選択もしくは画像をドロップして下さい。"
    '
    'BTN_Pictuer
    '
    Me.BTN_Pictuer.AutoSize = True
    Me.BTN_Pictuer.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.BTN_Pictuer.Location = New System.Drawing.Point(3, 226)
    Me.BTN_Pictuer.Name = "BTN_Pictuer"
    Me.BTN_Pictuer.Size = New System.Drawing.Size(82, 27)
    Me.BTN_Pictuer.TabIndex = 18
    Me.BTN_Pictuer.Text = "画像選択"
    Me.BTN_Pictuer.UseVisualStyleBackColor = True
    '
    'PIC_Picture
    '
    Me.PIC_Picture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
    Me.PIC_Picture.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.PIC_Picture.Location = New System.Drawing.Point(90, 226)
    Me.PIC_Picture.Name = "PIC_Picture"
    Me.PIC_Picture.Size = New System.Drawing.Size(240, 162)
    Me.PIC_Picture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
    Me.PIC_Picture.TabIndex = 17
    Me.PIC_Picture.TabStop = False
    '
    'BTN_Url
    '
    Me.BTN_Url.AutoSize = True
    Me.BTN_Url.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.BTN_Url.Location = New System.Drawing.Point(3, 197)
    Me.BTN_Url.Name = "BTN_Url"
    Me.BTN_Url.Size = New System.Drawing.Size(42, 27)
    Me.BTN_Url.TabIndex = 16
    Me.BTN_Url.Text = "URL"
    Me.BTN_Url.UseVisualStyleBackColor = True
    '
    'TXT_KData4
    '
    Me.TXT_KData4.ImeMode = System.Windows.Forms.ImeMode.Off
    Me.TXT_KData4.Location = New System.Drawing.Point(49, 197)
    Me.TXT_KData4.MaxLength = 0
    Me.TXT_KData4.Name = "TXT_KData4"
    Me.TXT_KData4.Size = New System.Drawing.Size(281, 23)
    Me.TXT_KData4.TabIndex = 15
    Me.TXT_KData4.Text = "012-345-6789"
    '
    'TXT_KData3
    '
    Me.TXT_KData3.ImeMode = System.Windows.Forms.ImeMode.Off
    Me.TXT_KData3.Location = New System.Drawing.Point(49, 169)
    Me.TXT_KData3.MaxLength = 0
    Me.TXT_KData3.Name = "TXT_KData3"
    Me.TXT_KData3.Size = New System.Drawing.Size(281, 23)
    Me.TXT_KData3.TabIndex = 13
    Me.TXT_KData3.Text = "012-345-6789"
    '
    'Label10
    '
    Me.Label10.AutoSize = True
    Me.Label10.Location = New System.Drawing.Point(3, 171)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(40, 16)
    Me.Label10.TabIndex = 12
    Me.Label10.Text = "Mail"
    '
    'TXT_KData2
    '
    Me.TXT_KData2.ImeMode = System.Windows.Forms.ImeMode.Off
    Me.TXT_KData2.Location = New System.Drawing.Point(220, 139)
    Me.TXT_KData2.MaxLength = 0
    Me.TXT_KData2.Name = "TXT_KData2"
    Me.TXT_KData2.Size = New System.Drawing.Size(110, 23)
    Me.TXT_KData2.TabIndex = 11
    Me.TXT_KData2.Text = "012-345-6789"
    '
    'Label9
    '
    Me.Label9.AutoSize = True
    Me.Label9.Location = New System.Drawing.Point(182, 142)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(32, 16)
    Me.Label9.TabIndex = 10
    Me.Label9.Text = "FAX"
    '
    'TXT_KData1
    '
    Me.TXT_KData1.ImeMode = System.Windows.Forms.ImeMode.Off
    Me.TXT_KData1.Location = New System.Drawing.Point(49, 139)
    Me.TXT_KData1.MaxLength = 0
    Me.TXT_KData1.Name = "TXT_KData1"
    Me.TXT_KData1.Size = New System.Drawing.Size(110, 23)
    Me.TXT_KData1.TabIndex = 9
    Me.TXT_KData1.Text = "012-345-6789"
    '
    'Label8
    '
    Me.Label8.AutoSize = True
    Me.Label8.Location = New System.Drawing.Point(3, 142)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(40, 16)
    Me.Label8.TabIndex = 8
    Me.Label8.Text = "電話"
    '
    'TXT_KKey3
    '
    Me.TXT_KKey3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
    Me.TXT_KKey3.Location = New System.Drawing.Point(81, 110)
    Me.TXT_KKey3.MaxLength = 0
    Me.TXT_KKey3.Name = "TXT_KKey3"
    Me.TXT_KKey3.Size = New System.Drawing.Size(249, 23)
    Me.TXT_KKey3.TabIndex = 7
    Me.TXT_KKey3.Text = "１２３４５６７８９０１２３４５"
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.Location = New System.Drawing.Point(3, 113)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(72, 16)
    Me.Label7.TabIndex = 6
    Me.Label7.Text = "名称上段"
    '
    'TXT_KKey2
    '
    Me.TXT_KKey2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
    Me.TXT_KKey2.Location = New System.Drawing.Point(81, 81)
    Me.TXT_KKey2.MaxLength = 0
    Me.TXT_KKey2.Name = "TXT_KKey2"
    Me.TXT_KKey2.Size = New System.Drawing.Size(249, 23)
    Me.TXT_KKey2.TabIndex = 5
    Me.TXT_KKey2.Text = "１２３４５６７８９０１２３４５"
    '
    'TXT_KKey1
    '
    Me.TXT_KKey1.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.TXT_KKey1.Location = New System.Drawing.Point(81, 52)
    Me.TXT_KKey1.MaxLength = 11
    Me.TXT_KKey1.Name = "TXT_KKey1"
    Me.TXT_KKey1.Size = New System.Drawing.Size(97, 23)
    Me.TXT_KKey1.TabIndex = 4
    Me.TXT_KKey1.Text = "A1234567890"
    Me.TXT_KKey1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.Location = New System.Drawing.Point(3, 84)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(72, 16)
    Me.Label6.TabIndex = 3
    Me.Label6.Text = "名称上段"
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.Location = New System.Drawing.Point(3, 55)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(72, 16)
    Me.Label5.TabIndex = 2
    Me.Label5.Text = "管理番号"
    '
    'LAB_Id1
    '
    Me.LAB_Id1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.LAB_Id1.Location = New System.Drawing.Point(22, 4)
    Me.LAB_Id1.Name = "LAB_Id1"
    Me.LAB_Id1.Size = New System.Drawing.Size(46, 12)
    Me.LAB_Id1.TabIndex = 1
    Me.LAB_Id1.Text = "999999"
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label3.Location = New System.Drawing.Point(3, 4)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(23, 12)
    Me.Label3.TabIndex = 0
    Me.Label3.Text = "ID:"
    '
    'TAB_Page2
    '
    Me.TAB_Page2.Controls.Add(Me.Label20)
    Me.TAB_Page2.Controls.Add(Me.TXT_EData5)
    Me.TAB_Page2.Controls.Add(Me.Label19)
    Me.TAB_Page2.Controls.Add(Me.TXT_EData4)
    Me.TAB_Page2.Controls.Add(Me.Label16)
    Me.TAB_Page2.Controls.Add(Me.TXT_EData3)
    Me.TAB_Page2.Controls.Add(Me.Label18)
    Me.TAB_Page2.Controls.Add(Me.Label17)
    Me.TAB_Page2.Controls.Add(Me.TXT_EData2)
    Me.TAB_Page2.Controls.Add(Me.TXT_EData1)
    Me.TAB_Page2.Controls.Add(Me.Label15)
    Me.TAB_Page2.Controls.Add(Me.LAB_Id2)
    Me.TAB_Page2.Controls.Add(Me.Label14)
    Me.TAB_Page2.Location = New System.Drawing.Point(4, 26)
    Me.TAB_Page2.Margin = New System.Windows.Forms.Padding(4)
    Me.TAB_Page2.Name = "TAB_Page2"
    Me.TAB_Page2.Padding = New System.Windows.Forms.Padding(4)
    Me.TAB_Page2.Size = New System.Drawing.Size(333, 660)
    Me.TAB_Page2.TabIndex = 1
    Me.TAB_Page2.Text = "住所／その他"
    Me.TAB_Page2.UseVisualStyleBackColor = True
    '
    'Label20
    '
    Me.Label20.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label20.Location = New System.Drawing.Point(189, 22)
    Me.Label20.Name = "Label20"
    Me.Label20.Size = New System.Drawing.Size(137, 27)
    Me.Label20.TabIndex = 19
    Me.Label20.Text = "←ダブルクリックで再検索します。"
    '
    'TXT_EData5
    '
    Me.TXT_EData5.ImeMode = System.Windows.Forms.ImeMode.Hiragana
    Me.TXT_EData5.Location = New System.Drawing.Point(81, 144)
    Me.TXT_EData5.MaxLength = 0
    Me.TXT_EData5.Name = "TXT_EData5"
    Me.TXT_EData5.Size = New System.Drawing.Size(249, 23)
    Me.TXT_EData5.TabIndex = 18
    Me.TXT_EData5.Text = "１２３４５６７８９０１２３４５"
    '
    'Label19
    '
    Me.Label19.AutoSize = True
    Me.Label19.Location = New System.Drawing.Point(3, 147)
    Me.Label19.Name = "Label19"
    Me.Label19.Size = New System.Drawing.Size(72, 16)
    Me.Label19.TabIndex = 17
    Me.Label19.Text = "肩 書 き"
    '
    'TXT_EData4
    '
    Me.TXT_EData4.ImeMode = System.Windows.Forms.ImeMode.Hiragana
    Me.TXT_EData4.Location = New System.Drawing.Point(81, 115)
    Me.TXT_EData4.MaxLength = 0
    Me.TXT_EData4.Name = "TXT_EData4"
    Me.TXT_EData4.Size = New System.Drawing.Size(249, 23)
    Me.TXT_EData4.TabIndex = 16
    Me.TXT_EData4.Text = "１２３４５６７８９０１２３４５"
    '
    'Label16
    '
    Me.Label16.AutoSize = True
    Me.Label16.Location = New System.Drawing.Point(3, 118)
    Me.Label16.Name = "Label16"
    Me.Label16.Size = New System.Drawing.Size(72, 16)
    Me.Label16.TabIndex = 15
    Me.Label16.Text = "番　　地"
    '
    'TXT_EData3
    '
    Me.TXT_EData3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
    Me.TXT_EData3.Location = New System.Drawing.Point(81, 52)
    Me.TXT_EData3.MaxLength = 0
    Me.TXT_EData3.Multiline = True
    Me.TXT_EData3.Name = "TXT_EData3"
    Me.TXT_EData3.Size = New System.Drawing.Size(249, 57)
    Me.TXT_EData3.TabIndex = 14
    Me.TXT_EData3.Text = "１２３４５６７８９０１２３４５１２３４５６７８９０１２３４５１２３４５６７８９０１２３４５"
    '
    'Label18
    '
    Me.Label18.AutoSize = True
    Me.Label18.Location = New System.Drawing.Point(3, 55)
    Me.Label18.Name = "Label18"
    Me.Label18.Size = New System.Drawing.Size(72, 16)
    Me.Label18.TabIndex = 13
    Me.Label18.Text = "住　　所"
    '
    'Label17
    '
    Me.Label17.AutoSize = True
    Me.Label17.Location = New System.Drawing.Point(119, 25)
    Me.Label17.Name = "Label17"
    Me.Label17.Size = New System.Drawing.Size(16, 16)
    Me.Label17.TabIndex = 12
    Me.Label17.Text = "-"
    '
    'TXT_EData2
    '
    Me.TXT_EData2.ImeMode = System.Windows.Forms.ImeMode.Off
    Me.TXT_EData2.Location = New System.Drawing.Point(141, 22)
    Me.TXT_EData2.MaxLength = 4
    Me.TXT_EData2.Name = "TXT_EData2"
    Me.TXT_EData2.Size = New System.Drawing.Size(42, 23)
    Me.TXT_EData2.TabIndex = 11
    Me.TXT_EData2.Text = "1234"
    '
    'TXT_EData1
    '
    Me.TXT_EData1.ImeMode = System.Windows.Forms.ImeMode.Off
    Me.TXT_EData1.Location = New System.Drawing.Point(81, 22)
    Me.TXT_EData1.MaxLength = 3
    Me.TXT_EData1.Name = "TXT_EData1"
    Me.TXT_EData1.Size = New System.Drawing.Size(32, 23)
    Me.TXT_EData1.TabIndex = 10
    Me.TXT_EData1.Text = "123"
    '
    'Label15
    '
    Me.Label15.AutoSize = True
    Me.Label15.Location = New System.Drawing.Point(3, 25)
    Me.Label15.Name = "Label15"
    Me.Label15.Size = New System.Drawing.Size(72, 16)
    Me.Label15.TabIndex = 9
    Me.Label15.Text = "郵便番号"
    '
    'LAB_Id2
    '
    Me.LAB_Id2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.LAB_Id2.Location = New System.Drawing.Point(22, 4)
    Me.LAB_Id2.Name = "LAB_Id2"
    Me.LAB_Id2.Size = New System.Drawing.Size(46, 12)
    Me.LAB_Id2.TabIndex = 3
    Me.LAB_Id2.Text = "999999"
    '
    'Label14
    '
    Me.Label14.AutoSize = True
    Me.Label14.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label14.Location = New System.Drawing.Point(3, 4)
    Me.Label14.Name = "Label14"
    Me.Label14.Size = New System.Drawing.Size(23, 12)
    Me.Label14.TabIndex = 2
    Me.Label14.Text = "ID:"
    '
    'FoFmgsys
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.AutoScroll = True
    Me.AutoScrollMinSize = New System.Drawing.Size(800, 600)
    Me.ClientSize = New System.Drawing.Size(1012, 699)
    Me.Controls.Add(Me.PNL_Panel)
    Me.Controls.Add(Me.GRP_GroupBox)
    Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Margin = New System.Windows.Forms.Padding(4)
    Me.Name = "FoFmgsys"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "ファイル資産管理システム"
    Me.GRP_GroupBox.ResumeLayout(False)
    Me.GRP_GroupBox.PerformLayout()
    Me.PNL_Panel.ResumeLayout(False)
    Me.PNL_Panel.PerformLayout()
    Me.TAB_Control.ResumeLayout(False)
    Me.TAB_Page1.ResumeLayout(False)
    Me.TAB_Page1.PerformLayout()
    CType(Me.PIC_Picture, System.ComponentModel.ISupportInitialize).EndInit()
    Me.TAB_Page2.ResumeLayout(False)
    Me.TAB_Page2.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents GRP_GroupBox As System.Windows.Forms.GroupBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents TXT_SKey2 As System.Windows.Forms.TextBox
  Friend WithEvents TXT_SKey1 As System.Windows.Forms.TextBox
  Friend WithEvents LST_List As System.Windows.Forms.ListBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents PNL_Panel As System.Windows.Forms.Panel
  Friend WithEvents TAB_Control As System.Windows.Forms.TabControl
  Friend WithEvents TAB_Page1 As System.Windows.Forms.TabPage
  Friend WithEvents TAB_Page2 As System.Windows.Forms.TabPage
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents TXT_KKey1 As System.Windows.Forms.TextBox
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents LAB_Id1 As System.Windows.Forms.Label
  Friend WithEvents TXT_KKey2 As System.Windows.Forms.TextBox
  Friend WithEvents TXT_KData1 As System.Windows.Forms.TextBox
  Friend WithEvents Label8 As System.Windows.Forms.Label
  Friend WithEvents TXT_KKey3 As System.Windows.Forms.TextBox
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents TXT_KData3 As System.Windows.Forms.TextBox
  Friend WithEvents Label10 As System.Windows.Forms.Label
  Friend WithEvents TXT_KData2 As System.Windows.Forms.TextBox
  Friend WithEvents Label9 As System.Windows.Forms.Label
  Friend WithEvents TXT_KData4 As System.Windows.Forms.TextBox
  Friend WithEvents BTN_Url As System.Windows.Forms.Button
  Friend WithEvents Label11 As System.Windows.Forms.Label
  Friend WithEvents BTN_Pictuer As System.Windows.Forms.Button
  Friend WithEvents PIC_Picture As System.Windows.Forms.PictureBox
  Friend WithEvents TXT_KData5 As System.Windows.Forms.TextBox
  Friend WithEvents Label12 As System.Windows.Forms.Label
  Friend WithEvents BTN_ReSearch As System.Windows.Forms.Button
  Friend WithEvents CHK_SCheck As System.Windows.Forms.CheckBox
  Friend WithEvents BTN_Save As System.Windows.Forms.Button
  Friend WithEvents BTN_Del As System.Windows.Forms.Button
  Friend WithEvents BTN_Add As System.Windows.Forms.Button
  Friend WithEvents TXT_KData6 As System.Windows.Forms.TextBox
  Friend WithEvents Label13 As System.Windows.Forms.Label
  Friend WithEvents BTN_Back As System.Windows.Forms.Button
  Friend WithEvents BTN_MyDocuments As System.Windows.Forms.Button
  Friend WithEvents BTN_MyComputer As System.Windows.Forms.Button
  Friend WithEvents BTN_Chenge As System.Windows.Forms.Button
  Friend WithEvents LAB_Dir As System.Windows.Forms.Label
  Friend WithEvents BTN_MyData As System.Windows.Forms.Button
  Friend WithEvents LAB_Id2 As System.Windows.Forms.Label
  Friend WithEvents Label14 As System.Windows.Forms.Label
  Friend WithEvents TXT_EData1 As System.Windows.Forms.TextBox
  Friend WithEvents Label15 As System.Windows.Forms.Label
  Friend WithEvents TXT_EData3 As System.Windows.Forms.TextBox
  Friend WithEvents Label18 As System.Windows.Forms.Label
  Friend WithEvents Label17 As System.Windows.Forms.Label
  Friend WithEvents TXT_EData2 As System.Windows.Forms.TextBox
  Friend WithEvents TXT_EData5 As System.Windows.Forms.TextBox
  Friend WithEvents Label19 As System.Windows.Forms.Label
  Friend WithEvents TXT_EData4 As System.Windows.Forms.TextBox
  Friend WithEvents Label16 As System.Windows.Forms.Label
  Friend WithEvents LST_Index As System.Windows.Forms.ListBox
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents Label20 As System.Windows.Forms.Label
  Friend WithEvents BTN_Yubin As System.Windows.Forms.Button
  Friend WithEvents BTN_Top As System.Windows.Forms.Button
  Friend WithEvents BTN_NewFolder As System.Windows.Forms.Button
  Friend WithEvents WEB_Browser As System.Windows.Forms.WebBrowser

End Class
