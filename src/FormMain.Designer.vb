<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.ButtonMakeShortCut = New System.Windows.Forms.Button
        Me.ImageListTab = New System.Windows.Forms.ImageList(Me.components)
        Me.ButtonExit = New System.Windows.Forms.Button
        Me.ToolTipMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.PictureBanner_0 = New System.Windows.Forms.PictureBox
        Me.ButtonSbiPath = New System.Windows.Forms.Button
        Me.PictureBanner_1 = New System.Windows.Forms.PictureBox
        Me.LabelNtpShortcut = New System.Windows.Forms.Label
        Me.PictureBanner_2 = New System.Windows.Forms.PictureBox
        Me.PictureBanner_3 = New System.Windows.Forms.PictureBox
        Me.CheckBoxKessan = New System.Windows.Forms.CheckBox
        Me.CheckBoxIndex = New System.Windows.Forms.CheckBox
        Me.LabelPath = New System.Windows.Forms.Label
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.LabelMksPath = New System.Windows.Forms.Label
        Me.ButtonMksPath = New System.Windows.Forms.Button
        Me.LabelMksCode = New System.Windows.Forms.Label
        Me.OpenFileDialogExe = New System.Windows.Forms.OpenFileDialog
        Me.TimerStart = New System.Windows.Forms.Timer(Me.components)
        Me.TimerFin = New System.Windows.Forms.Timer(Me.components)
        Me.PBar = New System.Windows.Forms.ProgressBar
        Me.PictureBox_D0 = New System.Windows.Forms.PictureBox
        Me.PictureBox_D1 = New System.Windows.Forms.PictureBox
        Me.TabS = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.LabelRequireSbi = New System.Windows.Forms.Label
        Me.PictureBox_S1 = New System.Windows.Forms.PictureBox
        Me.PictureBox_S2 = New System.Windows.Forms.PictureBox
        Me.LinkLabel_S2 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel_S1 = New System.Windows.Forms.LinkLabel
        Me.TextSbiUserName = New System.Windows.Forms.TextBox
        Me.TextSbiPW = New System.Windows.Forms.TextBox
        Me.TextSbiOrderPW = New System.Windows.Forms.TextBox
        Me.TextSbiPath = New System.Windows.Forms.TextBox
        Me.LabelUserName = New System.Windows.Forms.Label
        Me.LabelOrderPW = New System.Windows.Forms.Label
        Me.Label2PW = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.LabelRequireNtp = New System.Windows.Forms.Label
        Me.PictureBox_O2 = New System.Windows.Forms.PictureBox
        Me.PictureBox_O1 = New System.Windows.Forms.PictureBox
        Me.LinkLabel_O2 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel_O1 = New System.Windows.Forms.LinkLabel
        Me.LabelNtpID = New System.Windows.Forms.Label
        Me.LabelNtpPW = New System.Windows.Forms.Label
        Me.TextNtpID = New System.Windows.Forms.TextBox
        Me.TextNtpPW = New System.Windows.Forms.TextBox
        Me.TextNtpShortcut = New System.Windows.Forms.TextBox
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.LabelRequireNsh = New System.Windows.Forms.Label
        Me.PictureBox_M2 = New System.Windows.Forms.PictureBox
        Me.PictureBox_M1 = New System.Windows.Forms.PictureBox
        Me.LinkLabel_M2 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel_M1 = New System.Windows.Forms.LinkLabel
        Me.LabelNshPW = New System.Windows.Forms.Label
        Me.LabelNshID = New System.Windows.Forms.Label
        Me.TextNshID = New System.Windows.Forms.TextBox
        Me.TextNshPW = New System.Windows.Forms.TextBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Label1 = New System.Windows.Forms.Label
        Me.PictureBox_C2 = New System.Windows.Forms.PictureBox
        Me.PictureBox_C1 = New System.Windows.Forms.PictureBox
        Me.LinkLabel_C2 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel_C1 = New System.Windows.Forms.LinkLabel
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.TextHtkOrderPW = New System.Windows.Forms.TextBox
        Me.TextHtkPW = New System.Windows.Forms.TextBox
        Me.TextHtkID = New System.Windows.Forms.TextBox
        Me.TabPageMKSP = New System.Windows.Forms.TabPage
        Me.UpDownMksCode = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextMksID = New System.Windows.Forms.TextBox
        Me.TextMksPW = New System.Windows.Forms.TextBox
        Me.TextMksPath = New System.Windows.Forms.TextBox
        Me.LabelMksID = New System.Windows.Forms.Label
        Me.LabelMksPW = New System.Windows.Forms.Label
        Me.PictureBox_OH = New System.Windows.Forms.PictureBox
        Me.LinkLabel_OH = New System.Windows.Forms.LinkLabel
        Me.PanelMain = New System.Windows.Forms.Panel
        Me.WebMain = New System.Windows.Forms.WebBrowser
        Me.PanelSetup = New System.Windows.Forms.Panel
        CType(Me.PictureBanner_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBanner_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBanner_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBanner_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_D0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_D1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabS.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.PictureBox_S1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_S2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.PictureBox_O2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_O1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.PictureBox_M2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_M1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.PictureBox_C2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_C1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageMKSP.SuspendLayout()
        CType(Me.UpDownMksCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_OH, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        Me.PanelSetup.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonMakeShortCut
        '
        Me.ButtonMakeShortCut.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonMakeShortCut.BackgroundImage = CType(resources.GetObject("ButtonMakeShortCut.BackgroundImage"), System.Drawing.Image)
        Me.ButtonMakeShortCut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ButtonMakeShortCut.Location = New System.Drawing.Point(2, 666)
        Me.ButtonMakeShortCut.Name = "ButtonMakeShortCut"
        Me.ButtonMakeShortCut.Size = New System.Drawing.Size(663, 70)
        Me.ButtonMakeShortCut.TabIndex = 1
        Me.ToolTipMain.SetToolTip(Me.ButtonMakeShortCut, "表示されている設定で、デスクトップに自動起動用のショートカットを作成します。")
        Me.ButtonMakeShortCut.UseVisualStyleBackColor = True
        '
        'ImageListTab
        '
        Me.ImageListTab.ImageStream = CType(resources.GetObject("ImageListTab.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListTab.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListTab.Images.SetKeyName(0, "HYPER SBI.png")
        Me.ImageListTab.Images.SetKeyName(1, "岡三NTP.png")
        Me.ImageListTab.Images.SetKeyName(2, "松井NSHS.png")
        Me.ImageListTab.Images.SetKeyName(3, "はっちゅう君.png")
        Me.ImageListTab.Images.SetKeyName(4, "楽天MKSP.png")
        '
        'ButtonExit
        '
        Me.ButtonExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonExit.BackgroundImage = CType(resources.GetObject("ButtonExit.BackgroundImage"), System.Drawing.Image)
        Me.ButtonExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ButtonExit.Location = New System.Drawing.Point(668, 666)
        Me.ButtonExit.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonExit.Name = "ButtonExit"
        Me.ButtonExit.Size = New System.Drawing.Size(118, 70)
        Me.ButtonExit.TabIndex = 2
        Me.ToolTipMain.SetToolTip(Me.ButtonExit, "トレードツールランチャを終了します。")
        Me.ButtonExit.UseVisualStyleBackColor = True
        '
        'PictureBanner_0
        '
        Me.PictureBanner_0.Image = CType(resources.GetObject("PictureBanner_0.Image"), System.Drawing.Image)
        Me.PictureBanner_0.InitialImage = Nothing
        Me.PictureBanner_0.Location = New System.Drawing.Point(4, 4)
        Me.PictureBanner_0.Name = "PictureBanner_0"
        Me.PictureBanner_0.Size = New System.Drawing.Size(76, 100)
        Me.PictureBanner_0.TabIndex = 10
        Me.PictureBanner_0.TabStop = False
        Me.ToolTipMain.SetToolTip(Me.PictureBanner_0, "SBI証券 HYPER SBI 2.0")
        '
        'ButtonSbiPath
        '
        Me.ButtonSbiPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSbiPath.Location = New System.Drawing.Point(732, 81)
        Me.ButtonSbiPath.Name = "ButtonSbiPath"
        Me.ButtonSbiPath.Size = New System.Drawing.Size(24, 19)
        Me.ButtonSbiPath.TabIndex = 4
        Me.ButtonSbiPath.Text = "..."
        Me.ToolTipMain.SetToolTip(Me.ButtonSbiPath, "ファイル選択ダイアログを表示します。")
        Me.ButtonSbiPath.UseVisualStyleBackColor = True
        '
        'PictureBanner_1
        '
        Me.PictureBanner_1.Image = CType(resources.GetObject("PictureBanner_1.Image"), System.Drawing.Image)
        Me.PictureBanner_1.InitialImage = Nothing
        Me.PictureBanner_1.Location = New System.Drawing.Point(4, 4)
        Me.PictureBanner_1.Name = "PictureBanner_1"
        Me.PictureBanner_1.Size = New System.Drawing.Size(76, 100)
        Me.PictureBanner_1.TabIndex = 11
        Me.PictureBanner_1.TabStop = False
        Me.ToolTipMain.SetToolTip(Me.PictureBanner_1, "岡三オンライン証券 ネットトレーダープレミアム")
        '
        'LabelNtpShortcut
        '
        Me.LabelNtpShortcut.AutoSize = True
        Me.LabelNtpShortcut.Location = New System.Drawing.Point(86, 59)
        Me.LabelNtpShortcut.Name = "LabelNtpShortcut"
        Me.LabelNtpShortcut.Size = New System.Drawing.Size(82, 12)
        Me.LabelNtpShortcut.TabIndex = 20
        Me.LabelNtpShortcut.Text = "ショートカットパス"
        Me.ToolTipMain.SetToolTip(Me.LabelNtpShortcut, "通常は指定する必要はありませんが、上手く起動できない場合に設定してみて下さい。")
        '
        'PictureBanner_2
        '
        Me.PictureBanner_2.Image = CType(resources.GetObject("PictureBanner_2.Image"), System.Drawing.Image)
        Me.PictureBanner_2.InitialImage = Nothing
        Me.PictureBanner_2.Location = New System.Drawing.Point(4, 4)
        Me.PictureBanner_2.Name = "PictureBanner_2"
        Me.PictureBanner_2.Size = New System.Drawing.Size(76, 100)
        Me.PictureBanner_2.TabIndex = 11
        Me.PictureBanner_2.TabStop = False
        Me.ToolTipMain.SetToolTip(Me.PictureBanner_2, "松井証券 ネットストックハイスピード")
        '
        'PictureBanner_3
        '
        Me.PictureBanner_3.Image = CType(resources.GetObject("PictureBanner_3.Image"), System.Drawing.Image)
        Me.PictureBanner_3.InitialImage = Nothing
        Me.PictureBanner_3.Location = New System.Drawing.Point(4, 4)
        Me.PictureBanner_3.Name = "PictureBanner_3"
        Me.PictureBanner_3.Size = New System.Drawing.Size(76, 100)
        Me.PictureBanner_3.TabIndex = 17
        Me.PictureBanner_3.TabStop = False
        Me.ToolTipMain.SetToolTip(Me.PictureBanner_3, "クリック証券 スーパーはっちゅう君")
        '
        'CheckBoxKessan
        '
        Me.CheckBoxKessan.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom, System.Windows.Forms.AnchorStyles)
        Me.CheckBoxKessan.AutoSize = True
        Me.CheckBoxKessan.Checked = True
        Me.CheckBoxKessan.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxKessan.Location = New System.Drawing.Point(595, 168)
        Me.CheckBoxKessan.Name = "CheckBoxKessan"
        Me.CheckBoxKessan.Size = New System.Drawing.Size(172, 16)
        Me.CheckBoxKessan.TabIndex = 3
        Me.CheckBoxKessan.Text = "決算発表日時速報を表示する"
        Me.ToolTipMain.SetToolTip(Me.CheckBoxKessan, "起動時に本日～1週間後までの決算発表日時速報を確認できるページを一緒に表示します。")
        Me.CheckBoxKessan.UseVisualStyleBackColor = True
        '
        'CheckBoxIndex
        '
        Me.CheckBoxIndex.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom, System.Windows.Forms.AnchorStyles)
        Me.CheckBoxIndex.AutoSize = True
        Me.CheckBoxIndex.Checked = True
        Me.CheckBoxIndex.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxIndex.Location = New System.Drawing.Point(338, 168)
        Me.CheckBoxIndex.Name = "CheckBoxIndex"
        Me.CheckBoxIndex.Size = New System.Drawing.Size(199, 16)
        Me.CheckBoxIndex.TabIndex = 2
        Me.CheckBoxIndex.Text = "リアルタイム主な株式指標を表示する"
        Me.ToolTipMain.SetToolTip(Me.CheckBoxIndex, "起動時にリアルタイムで世界の主な株式指標を確認できるページを一緒に表示します。")
        Me.CheckBoxIndex.UseVisualStyleBackColor = True
        '
        'LabelPath
        '
        Me.LabelPath.AutoSize = True
        Me.LabelPath.ForeColor = System.Drawing.Color.Red
        Me.LabelPath.Location = New System.Drawing.Point(86, 84)
        Me.LabelPath.Name = "LabelPath"
        Me.LabelPath.Size = New System.Drawing.Size(82, 12)
        Me.LabelPath.TabIndex = 7
        Me.LabelPath.Text = "実行ファイルパス"
        Me.ToolTipMain.SetToolTip(Me.LabelPath, "HYPER SBI V2の実行ファイルを選択して下さい。")
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.InitialImage = Nothing
        Me.PictureBox3.Location = New System.Drawing.Point(4, 4)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(76, 100)
        Me.PictureBox3.TabIndex = 28
        Me.PictureBox3.TabStop = False
        Me.ToolTipMain.SetToolTip(Me.PictureBox3, "SBI証券 HYPER SBI 2.0")
        '
        'LabelMksPath
        '
        Me.LabelMksPath.AutoSize = True
        Me.LabelMksPath.ForeColor = System.Drawing.Color.Red
        Me.LabelMksPath.Location = New System.Drawing.Point(86, 59)
        Me.LabelMksPath.Name = "LabelMksPath"
        Me.LabelMksPath.Size = New System.Drawing.Size(82, 12)
        Me.LabelMksPath.TabIndex = 27
        Me.LabelMksPath.Text = "実行ファイルパス"
        Me.ToolTipMain.SetToolTip(Me.LabelMksPath, "HYPER SBI V2の実行ファイルを選択して下さい。")
        '
        'ButtonMksPath
        '
        Me.ButtonMksPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonMksPath.Location = New System.Drawing.Point(738, 56)
        Me.ButtonMksPath.Name = "ButtonMksPath"
        Me.ButtonMksPath.Size = New System.Drawing.Size(24, 19)
        Me.ButtonMksPath.TabIndex = 32
        Me.ButtonMksPath.Text = "..."
        Me.ToolTipMain.SetToolTip(Me.ButtonMksPath, "ファイル選択ダイアログを表示します。")
        Me.ButtonMksPath.UseVisualStyleBackColor = True
        '
        'LabelMksCode
        '
        Me.LabelMksCode.AutoSize = True
        Me.LabelMksCode.ForeColor = System.Drawing.Color.Red
        Me.LabelMksCode.Location = New System.Drawing.Point(86, 84)
        Me.LabelMksCode.Name = "LabelMksCode"
        Me.LabelMksCode.Size = New System.Drawing.Size(56, 12)
        Me.LabelMksCode.TabIndex = 33
        Me.LabelMksCode.Text = "銘柄コード"
        Me.ToolTipMain.SetToolTip(Me.LabelMksCode, "HYPER SBI V2の実行ファイルを選択して下さい。")
        '
        'OpenFileDialogExe
        '
        Me.OpenFileDialogExe.FileName = "OpenFileDialog1"
        '
        'TimerStart
        '
        Me.TimerStart.Interval = 10
        '
        'TimerFin
        '
        Me.TimerFin.Interval = 10
        '
        'PBar
        '
        Me.PBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PBar.Location = New System.Drawing.Point(2, 666)
        Me.PBar.Maximum = 10000
        Me.PBar.Name = "PBar"
        Me.PBar.Size = New System.Drawing.Size(663, 48)
        Me.PBar.TabIndex = 5
        Me.PBar.Visible = False
        '
        'PictureBox_D0
        '
        Me.PictureBox_D0.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.PictureBox_D0.Cursor = System.Windows.Forms.Cursors.Help
        Me.PictureBox_D0.Image = CType(resources.GetObject("PictureBox_D0.Image"), System.Drawing.Image)
        Me.PictureBox_D0.Location = New System.Drawing.Point(316, 168)
        Me.PictureBox_D0.Name = "PictureBox_D0"
        Me.PictureBox_D0.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox_D0.TabIndex = 16
        Me.PictureBox_D0.TabStop = False
        '
        'PictureBox_D1
        '
        Me.PictureBox_D1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.PictureBox_D1.Cursor = System.Windows.Forms.Cursors.Help
        Me.PictureBox_D1.Image = CType(resources.GetObject("PictureBox_D1.Image"), System.Drawing.Image)
        Me.PictureBox_D1.Location = New System.Drawing.Point(573, 168)
        Me.PictureBox_D1.Name = "PictureBox_D1"
        Me.PictureBox_D1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox_D1.TabIndex = 17
        Me.PictureBox_D1.TabStop = False
        '
        'TabS
        '
        Me.TabS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabS.Controls.Add(Me.TabPage1)
        Me.TabS.Controls.Add(Me.TabPage2)
        Me.TabS.Controls.Add(Me.TabPage4)
        Me.TabS.Controls.Add(Me.TabPage3)
        Me.TabS.Controls.Add(Me.TabPageMKSP)
        Me.TabS.ImageList = Me.ImageListTab
        Me.TabS.ItemSize = New System.Drawing.Size(154, 19)
        Me.TabS.Location = New System.Drawing.Point(9, 6)
        Me.TabS.Margin = New System.Windows.Forms.Padding(0)
        Me.TabS.Name = "TabS"
        Me.TabS.SelectedIndex = 0
        Me.TabS.ShowToolTips = True
        Me.TabS.Size = New System.Drawing.Size(770, 159)
        Me.TabS.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabS.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.LabelRequireSbi)
        Me.TabPage1.Controls.Add(Me.PictureBox_S1)
        Me.TabPage1.Controls.Add(Me.PictureBox_S2)
        Me.TabPage1.Controls.Add(Me.LinkLabel_S2)
        Me.TabPage1.Controls.Add(Me.LinkLabel_S1)
        Me.TabPage1.Controls.Add(Me.PictureBanner_0)
        Me.TabPage1.Controls.Add(Me.ButtonSbiPath)
        Me.TabPage1.Controls.Add(Me.TextSbiUserName)
        Me.TabPage1.Controls.Add(Me.TextSbiPW)
        Me.TabPage1.Controls.Add(Me.TextSbiOrderPW)
        Me.TabPage1.Controls.Add(Me.TextSbiPath)
        Me.TabPage1.Controls.Add(Me.LabelPath)
        Me.TabPage1.Controls.Add(Me.LabelUserName)
        Me.TabPage1.Controls.Add(Me.LabelOrderPW)
        Me.TabPage1.Controls.Add(Me.Label2PW)
        Me.TabPage1.ImageIndex = 0
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(762, 132)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "HYPER SBI 2.0"
        Me.TabPage1.ToolTipText = "SBI証券のHYPER SBI用のショートカットを作成します。"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'LabelRequireSbi
        '
        Me.LabelRequireSbi.AutoSize = True
        Me.LabelRequireSbi.ForeColor = System.Drawing.Color.Red
        Me.LabelRequireSbi.Location = New System.Drawing.Point(173, 109)
        Me.LabelRequireSbi.Margin = New System.Windows.Forms.Padding(6)
        Me.LabelRequireSbi.Name = "LabelRequireSbi"
        Me.LabelRequireSbi.Size = New System.Drawing.Size(155, 12)
        Me.LabelRequireSbi.TabIndex = 17
        Me.LabelRequireSbi.Text = "*赤字の項目は必須入力です。"
        '
        'PictureBox_S1
        '
        Me.PictureBox_S1.Cursor = System.Windows.Forms.Cursors.Help
        Me.PictureBox_S1.Image = CType(resources.GetObject("PictureBox_S1.Image"), System.Drawing.Image)
        Me.PictureBox_S1.Location = New System.Drawing.Point(598, 114)
        Me.PictureBox_S1.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox_S1.Name = "PictureBox_S1"
        Me.PictureBox_S1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox_S1.TabIndex = 16
        Me.PictureBox_S1.TabStop = False
        '
        'PictureBox_S2
        '
        Me.PictureBox_S2.Cursor = System.Windows.Forms.Cursors.Help
        Me.PictureBox_S2.Image = CType(resources.GetObject("PictureBox_S2.Image"), System.Drawing.Image)
        Me.PictureBox_S2.Location = New System.Drawing.Point(673, 114)
        Me.PictureBox_S2.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox_S2.Name = "PictureBox_S2"
        Me.PictureBox_S2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox_S2.TabIndex = 15
        Me.PictureBox_S2.TabStop = False
        '
        'LinkLabel_S2
        '
        Me.LinkLabel_S2.AutoSize = True
        Me.LinkLabel_S2.Location = New System.Drawing.Point(692, 114)
        Me.LinkLabel_S2.Name = "LinkLabel_S2"
        Me.LinkLabel_S2.Size = New System.Drawing.Size(64, 12)
        Me.LinkLabel_S2.TabIndex = 6
        Me.LinkLabel_S2.TabStop = True
        Me.LinkLabel_S2.Text = "HYPER SBI"
        Me.LinkLabel_S2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LinkLabel_S1
        '
        Me.LinkLabel_S1.AutoSize = True
        Me.LinkLabel_S1.Location = New System.Drawing.Point(617, 114)
        Me.LinkLabel_S1.Name = "LinkLabel_S1"
        Me.LinkLabel_S1.Size = New System.Drawing.Size(47, 12)
        Me.LinkLabel_S1.TabIndex = 5
        Me.LinkLabel_S1.TabStop = True
        Me.LinkLabel_S1.Text = "SBI証券"
        Me.LinkLabel_S1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextSbiUserName
        '
        Me.TextSbiUserName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextSbiUserName.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextSbiUserName.Location = New System.Drawing.Point(175, 6)
        Me.TextSbiUserName.Name = "TextSbiUserName"
        Me.TextSbiUserName.Size = New System.Drawing.Size(581, 19)
        Me.TextSbiUserName.TabIndex = 0
        '
        'TextSbiPW
        '
        Me.TextSbiPW.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextSbiPW.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextSbiPW.Location = New System.Drawing.Point(175, 31)
        Me.TextSbiPW.Name = "TextSbiPW"
        Me.TextSbiPW.Size = New System.Drawing.Size(581, 19)
        Me.TextSbiPW.TabIndex = 1
        '
        'TextSbiOrderPW
        '
        Me.TextSbiOrderPW.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextSbiOrderPW.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextSbiOrderPW.Location = New System.Drawing.Point(175, 56)
        Me.TextSbiOrderPW.Name = "TextSbiOrderPW"
        Me.TextSbiOrderPW.Size = New System.Drawing.Size(581, 19)
        Me.TextSbiOrderPW.TabIndex = 2
        '
        'TextSbiPath
        '
        Me.TextSbiPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextSbiPath.Location = New System.Drawing.Point(175, 81)
        Me.TextSbiPath.Name = "TextSbiPath"
        Me.TextSbiPath.Size = New System.Drawing.Size(551, 19)
        Me.TextSbiPath.TabIndex = 3
        '
        'LabelUserName
        '
        Me.LabelUserName.AutoSize = True
        Me.LabelUserName.ForeColor = System.Drawing.Color.Red
        Me.LabelUserName.Location = New System.Drawing.Point(86, 9)
        Me.LabelUserName.Name = "LabelUserName"
        Me.LabelUserName.Size = New System.Drawing.Size(75, 12)
        Me.LabelUserName.TabIndex = 1
        Me.LabelUserName.Text = "ユーザーネーム"
        '
        'LabelOrderPW
        '
        Me.LabelOrderPW.AutoSize = True
        Me.LabelOrderPW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelOrderPW.Location = New System.Drawing.Point(86, 59)
        Me.LabelOrderPW.Name = "LabelOrderPW"
        Me.LabelOrderPW.Size = New System.Drawing.Size(76, 12)
        Me.LabelOrderPW.TabIndex = 6
        Me.LabelOrderPW.Text = "取引パスワード"
        '
        'Label2PW
        '
        Me.Label2PW.AutoSize = True
        Me.Label2PW.ForeColor = System.Drawing.Color.Red
        Me.Label2PW.Location = New System.Drawing.Point(86, 34)
        Me.Label2PW.Name = "Label2PW"
        Me.Label2PW.Size = New System.Drawing.Size(52, 12)
        Me.Label2PW.TabIndex = 5
        Me.Label2PW.Text = "パスワード"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.LabelRequireNtp)
        Me.TabPage2.Controls.Add(Me.PictureBox_O2)
        Me.TabPage2.Controls.Add(Me.PictureBox_O1)
        Me.TabPage2.Controls.Add(Me.LinkLabel_O2)
        Me.TabPage2.Controls.Add(Me.LinkLabel_O1)
        Me.TabPage2.Controls.Add(Me.PictureBanner_1)
        Me.TabPage2.Controls.Add(Me.LabelNtpID)
        Me.TabPage2.Controls.Add(Me.LabelNtpPW)
        Me.TabPage2.Controls.Add(Me.LabelNtpShortcut)
        Me.TabPage2.Controls.Add(Me.TextNtpID)
        Me.TabPage2.Controls.Add(Me.TextNtpPW)
        Me.TabPage2.Controls.Add(Me.TextNtpShortcut)
        Me.TabPage2.ImageIndex = 1
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(762, 132)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "ネットトレーダープレミアム"
        Me.TabPage2.ToolTipText = "岡三オンライン証券の岡三ネットトレーダープレミアムのショートカットを作成します。"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'LabelRequireNtp
        '
        Me.LabelRequireNtp.AutoSize = True
        Me.LabelRequireNtp.ForeColor = System.Drawing.Color.Red
        Me.LabelRequireNtp.Location = New System.Drawing.Point(173, 84)
        Me.LabelRequireNtp.Margin = New System.Windows.Forms.Padding(6)
        Me.LabelRequireNtp.Name = "LabelRequireNtp"
        Me.LabelRequireNtp.Size = New System.Drawing.Size(155, 12)
        Me.LabelRequireNtp.TabIndex = 21
        Me.LabelRequireNtp.Text = "*赤字の項目は必須入力です。"
        '
        'PictureBox_O2
        '
        Me.PictureBox_O2.Cursor = System.Windows.Forms.Cursors.Help
        Me.PictureBox_O2.Image = CType(resources.GetObject("PictureBox_O2.Image"), System.Drawing.Image)
        Me.PictureBox_O2.Location = New System.Drawing.Point(599, 114)
        Me.PictureBox_O2.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox_O2.Name = "PictureBox_O2"
        Me.PictureBox_O2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox_O2.TabIndex = 18
        Me.PictureBox_O2.TabStop = False
        '
        'PictureBox_O1
        '
        Me.PictureBox_O1.Cursor = System.Windows.Forms.Cursors.Help
        Me.PictureBox_O1.Image = CType(resources.GetObject("PictureBox_O1.Image"), System.Drawing.Image)
        Me.PictureBox_O1.Location = New System.Drawing.Point(474, 114)
        Me.PictureBox_O1.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox_O1.Name = "PictureBox_O1"
        Me.PictureBox_O1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox_O1.TabIndex = 17
        Me.PictureBox_O1.TabStop = False
        '
        'LinkLabel_O2
        '
        Me.LinkLabel_O2.AutoSize = True
        Me.LinkLabel_O2.Location = New System.Drawing.Point(618, 114)
        Me.LinkLabel_O2.Name = "LinkLabel_O2"
        Me.LinkLabel_O2.Size = New System.Drawing.Size(144, 12)
        Me.LinkLabel_O2.TabIndex = 4
        Me.LinkLabel_O2.TabStop = True
        Me.LinkLabel_O2.Text = "岡三ネットトレーダープレミアム"
        '
        'LinkLabel_O1
        '
        Me.LinkLabel_O1.AutoSize = True
        Me.LinkLabel_O1.Location = New System.Drawing.Point(493, 114)
        Me.LinkLabel_O1.Name = "LinkLabel_O1"
        Me.LinkLabel_O1.Size = New System.Drawing.Size(97, 12)
        Me.LinkLabel_O1.TabIndex = 3
        Me.LinkLabel_O1.TabStop = True
        Me.LinkLabel_O1.Text = "岡三オンライン証券"
        '
        'LabelNtpID
        '
        Me.LabelNtpID.AutoSize = True
        Me.LabelNtpID.ForeColor = System.Drawing.Color.Red
        Me.LabelNtpID.Location = New System.Drawing.Point(86, 9)
        Me.LabelNtpID.Name = "LabelNtpID"
        Me.LabelNtpID.Size = New System.Drawing.Size(52, 12)
        Me.LabelNtpID.TabIndex = 3
        Me.LabelNtpID.Text = "ログインID"
        '
        'LabelNtpPW
        '
        Me.LabelNtpPW.AutoSize = True
        Me.LabelNtpPW.ForeColor = System.Drawing.Color.Red
        Me.LabelNtpPW.Location = New System.Drawing.Point(86, 34)
        Me.LabelNtpPW.Name = "LabelNtpPW"
        Me.LabelNtpPW.Size = New System.Drawing.Size(52, 12)
        Me.LabelNtpPW.TabIndex = 5
        Me.LabelNtpPW.Text = "パスワード"
        '
        'TextNtpID
        '
        Me.TextNtpID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextNtpID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextNtpID.Location = New System.Drawing.Point(175, 6)
        Me.TextNtpID.Name = "TextNtpID"
        Me.TextNtpID.Size = New System.Drawing.Size(581, 19)
        Me.TextNtpID.TabIndex = 0
        '
        'TextNtpPW
        '
        Me.TextNtpPW.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextNtpPW.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextNtpPW.Location = New System.Drawing.Point(175, 31)
        Me.TextNtpPW.Name = "TextNtpPW"
        Me.TextNtpPW.Size = New System.Drawing.Size(581, 19)
        Me.TextNtpPW.TabIndex = 1
        '
        'TextNtpShortcut
        '
        Me.TextNtpShortcut.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextNtpShortcut.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextNtpShortcut.Location = New System.Drawing.Point(175, 56)
        Me.TextNtpShortcut.Name = "TextNtpShortcut"
        Me.TextNtpShortcut.Size = New System.Drawing.Size(581, 19)
        Me.TextNtpShortcut.TabIndex = 2
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.LabelRequireNsh)
        Me.TabPage4.Controls.Add(Me.PictureBox_M2)
        Me.TabPage4.Controls.Add(Me.PictureBox_M1)
        Me.TabPage4.Controls.Add(Me.LinkLabel_M2)
        Me.TabPage4.Controls.Add(Me.LinkLabel_M1)
        Me.TabPage4.Controls.Add(Me.PictureBanner_2)
        Me.TabPage4.Controls.Add(Me.LabelNshPW)
        Me.TabPage4.Controls.Add(Me.LabelNshID)
        Me.TabPage4.Controls.Add(Me.TextNshID)
        Me.TabPage4.Controls.Add(Me.TextNshPW)
        Me.TabPage4.ImageIndex = 2
        Me.TabPage4.Location = New System.Drawing.Point(4, 23)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(762, 132)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "ネットストックハイスピード"
        Me.TabPage4.ToolTipText = "松井証券のネットストックハイスピード用のショートカットを作成します。"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'LabelRequireNsh
        '
        Me.LabelRequireNsh.AutoSize = True
        Me.LabelRequireNsh.ForeColor = System.Drawing.Color.Red
        Me.LabelRequireNsh.Location = New System.Drawing.Point(173, 59)
        Me.LabelRequireNsh.Margin = New System.Windows.Forms.Padding(6)
        Me.LabelRequireNsh.Name = "LabelRequireNsh"
        Me.LabelRequireNsh.Size = New System.Drawing.Size(155, 12)
        Me.LabelRequireNsh.TabIndex = 22
        Me.LabelRequireNsh.Text = "*赤字の項目は必須入力です。"
        '
        'PictureBox_M2
        '
        Me.PictureBox_M2.Cursor = System.Windows.Forms.Cursors.Help
        Me.PictureBox_M2.Image = CType(resources.GetObject("PictureBox_M2.Image"), System.Drawing.Image)
        Me.PictureBox_M2.Location = New System.Drawing.Point(625, 114)
        Me.PictureBox_M2.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox_M2.Name = "PictureBox_M2"
        Me.PictureBox_M2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox_M2.TabIndex = 19
        Me.PictureBox_M2.TabStop = False
        '
        'PictureBox_M1
        '
        Me.PictureBox_M1.Cursor = System.Windows.Forms.Cursors.Help
        Me.PictureBox_M1.Image = CType(resources.GetObject("PictureBox_M1.Image"), System.Drawing.Image)
        Me.PictureBox_M1.Location = New System.Drawing.Point(544, 114)
        Me.PictureBox_M1.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox_M1.Name = "PictureBox_M1"
        Me.PictureBox_M1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox_M1.TabIndex = 18
        Me.PictureBox_M1.TabStop = False
        '
        'LinkLabel_M2
        '
        Me.LinkLabel_M2.AutoSize = True
        Me.LinkLabel_M2.Location = New System.Drawing.Point(644, 114)
        Me.LinkLabel_M2.Name = "LinkLabel_M2"
        Me.LinkLabel_M2.Size = New System.Drawing.Size(118, 12)
        Me.LinkLabel_M2.TabIndex = 3
        Me.LinkLabel_M2.TabStop = True
        Me.LinkLabel_M2.Text = "ネットストックハイスピード"
        '
        'LinkLabel_M1
        '
        Me.LinkLabel_M1.AutoSize = True
        Me.LinkLabel_M1.Location = New System.Drawing.Point(563, 114)
        Me.LinkLabel_M1.Name = "LinkLabel_M1"
        Me.LinkLabel_M1.Size = New System.Drawing.Size(53, 12)
        Me.LinkLabel_M1.TabIndex = 2
        Me.LinkLabel_M1.TabStop = True
        Me.LinkLabel_M1.Text = "松井証券"
        '
        'LabelNshPW
        '
        Me.LabelNshPW.AutoSize = True
        Me.LabelNshPW.ForeColor = System.Drawing.Color.Red
        Me.LabelNshPW.Location = New System.Drawing.Point(86, 34)
        Me.LabelNshPW.Name = "LabelNshPW"
        Me.LabelNshPW.Size = New System.Drawing.Size(52, 12)
        Me.LabelNshPW.TabIndex = 9
        Me.LabelNshPW.Text = "パスワード"
        '
        'LabelNshID
        '
        Me.LabelNshID.AutoSize = True
        Me.LabelNshID.ForeColor = System.Drawing.Color.Red
        Me.LabelNshID.Location = New System.Drawing.Point(86, 9)
        Me.LabelNshID.Name = "LabelNshID"
        Me.LabelNshID.Size = New System.Drawing.Size(40, 12)
        Me.LabelNshID.TabIndex = 7
        Me.LabelNshID.Text = "会員ID"
        '
        'TextNshID
        '
        Me.TextNshID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextNshID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextNshID.Location = New System.Drawing.Point(175, 6)
        Me.TextNshID.Name = "TextNshID"
        Me.TextNshID.Size = New System.Drawing.Size(587, 19)
        Me.TextNshID.TabIndex = 0
        '
        'TextNshPW
        '
        Me.TextNshPW.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextNshPW.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextNshPW.Location = New System.Drawing.Point(175, 31)
        Me.TextNshPW.Name = "TextNshPW"
        Me.TextNshPW.Size = New System.Drawing.Size(587, 19)
        Me.TextNshPW.TabIndex = 1
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label1)
        Me.TabPage3.Controls.Add(Me.PictureBox_C2)
        Me.TabPage3.Controls.Add(Me.PictureBox_C1)
        Me.TabPage3.Controls.Add(Me.LinkLabel_C2)
        Me.TabPage3.Controls.Add(Me.LinkLabel_C1)
        Me.TabPage3.Controls.Add(Me.PictureBanner_3)
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Controls.Add(Me.Label9)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.TextHtkOrderPW)
        Me.TabPage3.Controls.Add(Me.TextHtkPW)
        Me.TabPage3.Controls.Add(Me.TextHtkID)
        Me.TabPage3.ImageIndex = 3
        Me.TabPage3.Location = New System.Drawing.Point(4, 23)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(762, 132)
        Me.TabPage3.TabIndex = 4
        Me.TabPage3.Text = "スーパーはっちゅう君"
        Me.TabPage3.ToolTipText = "クリック証券のスーパーはっちゅう君用のショートカットを作成します。"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(173, 84)
        Me.Label1.Margin = New System.Windows.Forms.Padding(6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(155, 12)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "*赤字の項目は必須入力です。"
        '
        'PictureBox_C2
        '
        Me.PictureBox_C2.Cursor = System.Windows.Forms.Cursors.Help
        Me.PictureBox_C2.Image = CType(resources.GetObject("PictureBox_C2.Image"), System.Drawing.Image)
        Me.PictureBox_C2.Location = New System.Drawing.Point(642, 113)
        Me.PictureBox_C2.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox_C2.Name = "PictureBox_C2"
        Me.PictureBox_C2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox_C2.TabIndex = 23
        Me.PictureBox_C2.TabStop = False
        '
        'PictureBox_C1
        '
        Me.PictureBox_C1.Cursor = System.Windows.Forms.Cursors.Help
        Me.PictureBox_C1.Image = CType(resources.GetObject("PictureBox_C1.Image"), System.Drawing.Image)
        Me.PictureBox_C1.Location = New System.Drawing.Point(530, 113)
        Me.PictureBox_C1.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox_C1.Name = "PictureBox_C1"
        Me.PictureBox_C1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox_C1.TabIndex = 22
        Me.PictureBox_C1.TabStop = False
        '
        'LinkLabel_C2
        '
        Me.LinkLabel_C2.AutoSize = True
        Me.LinkLabel_C2.Location = New System.Drawing.Point(661, 114)
        Me.LinkLabel_C2.Name = "LinkLabel_C2"
        Me.LinkLabel_C2.Size = New System.Drawing.Size(98, 12)
        Me.LinkLabel_C2.TabIndex = 6
        Me.LinkLabel_C2.TabStop = True
        Me.LinkLabel_C2.Text = "スーパーはっちゅう君"
        '
        'LinkLabel_C1
        '
        Me.LinkLabel_C1.AutoSize = True
        Me.LinkLabel_C1.Location = New System.Drawing.Point(549, 114)
        Me.LinkLabel_C1.Name = "LinkLabel_C1"
        Me.LinkLabel_C1.Size = New System.Drawing.Size(84, 12)
        Me.LinkLabel_C1.TabIndex = 5
        Me.LinkLabel_C1.TabStop = True
        Me.LinkLabel_C1.Text = "GMOクリック証券"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(86, 59)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 12)
        Me.Label11.TabIndex = 15
        Me.Label11.Text = "取引暗証番号"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Red
        Me.Label9.Location = New System.Drawing.Point(86, 34)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(52, 12)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "パスワード"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Red
        Me.Label10.Location = New System.Drawing.Point(86, 9)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 12)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "ユーザーID"
        '
        'TextHtkOrderPW
        '
        Me.TextHtkOrderPW.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextHtkOrderPW.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextHtkOrderPW.Location = New System.Drawing.Point(175, 56)
        Me.TextHtkOrderPW.Name = "TextHtkOrderPW"
        Me.TextHtkOrderPW.Size = New System.Drawing.Size(587, 19)
        Me.TextHtkOrderPW.TabIndex = 2
        '
        'TextHtkPW
        '
        Me.TextHtkPW.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextHtkPW.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextHtkPW.Location = New System.Drawing.Point(175, 31)
        Me.TextHtkPW.Name = "TextHtkPW"
        Me.TextHtkPW.Size = New System.Drawing.Size(587, 19)
        Me.TextHtkPW.TabIndex = 1
        '
        'TextHtkID
        '
        Me.TextHtkID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextHtkID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextHtkID.Location = New System.Drawing.Point(175, 6)
        Me.TextHtkID.Name = "TextHtkID"
        Me.TextHtkID.Size = New System.Drawing.Size(587, 19)
        Me.TextHtkID.TabIndex = 0
        '
        'TabPageMKSP
        '
        Me.TabPageMKSP.Controls.Add(Me.UpDownMksCode)
        Me.TabPageMKSP.Controls.Add(Me.LabelMksCode)
        Me.TabPageMKSP.Controls.Add(Me.ButtonMksPath)
        Me.TabPageMKSP.Controls.Add(Me.Label2)
        Me.TabPageMKSP.Controls.Add(Me.PictureBox3)
        Me.TabPageMKSP.Controls.Add(Me.TextMksID)
        Me.TabPageMKSP.Controls.Add(Me.TextMksPW)
        Me.TabPageMKSP.Controls.Add(Me.TextMksPath)
        Me.TabPageMKSP.Controls.Add(Me.LabelMksPath)
        Me.TabPageMKSP.Controls.Add(Me.LabelMksID)
        Me.TabPageMKSP.Controls.Add(Me.LabelMksPW)
        Me.TabPageMKSP.ImageIndex = 4
        Me.TabPageMKSP.Location = New System.Drawing.Point(4, 23)
        Me.TabPageMKSP.Name = "TabPageMKSP"
        Me.TabPageMKSP.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageMKSP.Size = New System.Drawing.Size(762, 132)
        Me.TabPageMKSP.TabIndex = 6
        Me.TabPageMKSP.Text = "マーケットスピード"
        Me.TabPageMKSP.ToolTipText = "楽天証券のマーケットスピード用のショートカットを作成します。"
        Me.TabPageMKSP.UseVisualStyleBackColor = True
        '
        'UpDownMksCode
        '
        Me.UpDownMksCode.Location = New System.Drawing.Point(175, 81)
        Me.UpDownMksCode.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.UpDownMksCode.Minimum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.UpDownMksCode.Name = "UpDownMksCode"
        Me.UpDownMksCode.Size = New System.Drawing.Size(587, 19)
        Me.UpDownMksCode.TabIndex = 34
        Me.UpDownMksCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UpDownMksCode.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(173, 109)
        Me.Label2.Margin = New System.Windows.Forms.Padding(6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(155, 12)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "*赤字の項目は必須入力です。"
        '
        'TextMksID
        '
        Me.TextMksID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextMksID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextMksID.Location = New System.Drawing.Point(175, 6)
        Me.TextMksID.Name = "TextMksID"
        Me.TextMksID.Size = New System.Drawing.Size(587, 19)
        Me.TextMksID.TabIndex = 18
        '
        'TextMksPW
        '
        Me.TextMksPW.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextMksPW.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextMksPW.Location = New System.Drawing.Point(175, 31)
        Me.TextMksPW.Name = "TextMksPW"
        Me.TextMksPW.Size = New System.Drawing.Size(587, 19)
        Me.TextMksPW.TabIndex = 19
        '
        'TextMksPath
        '
        Me.TextMksPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextMksPath.Location = New System.Drawing.Point(175, 56)
        Me.TextMksPath.Name = "TextMksPath"
        Me.TextMksPath.Size = New System.Drawing.Size(557, 19)
        Me.TextMksPath.TabIndex = 22
        '
        'LabelMksID
        '
        Me.LabelMksID.AutoSize = True
        Me.LabelMksID.ForeColor = System.Drawing.Color.Red
        Me.LabelMksID.Location = New System.Drawing.Point(86, 9)
        Me.LabelMksID.Name = "LabelMksID"
        Me.LabelMksID.Size = New System.Drawing.Size(52, 12)
        Me.LabelMksID.TabIndex = 20
        Me.LabelMksID.Text = "ログインID"
        '
        'LabelMksPW
        '
        Me.LabelMksPW.AutoSize = True
        Me.LabelMksPW.ForeColor = System.Drawing.Color.Red
        Me.LabelMksPW.Location = New System.Drawing.Point(86, 34)
        Me.LabelMksPW.Name = "LabelMksPW"
        Me.LabelMksPW.Size = New System.Drawing.Size(52, 12)
        Me.LabelMksPW.TabIndex = 23
        Me.LabelMksPW.Text = "パスワード"
        '
        'PictureBox_OH
        '
        Me.PictureBox_OH.Cursor = System.Windows.Forms.Cursors.Help
        Me.PictureBox_OH.Image = CType(resources.GetObject("PictureBox_OH.Image"), System.Drawing.Image)
        Me.PictureBox_OH.Location = New System.Drawing.Point(10, 169)
        Me.PictureBox_OH.Name = "PictureBox_OH"
        Me.PictureBox_OH.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox_OH.TabIndex = 14
        Me.PictureBox_OH.TabStop = False
        '
        'LinkLabel_OH
        '
        Me.LinkLabel_OH.AutoSize = True
        Me.LinkLabel_OH.Cursor = System.Windows.Forms.Cursors.Default
        Me.LinkLabel_OH.Location = New System.Drawing.Point(32, 169)
        Me.LinkLabel_OH.Name = "LinkLabel_OH"
        Me.LinkLabel_OH.Size = New System.Drawing.Size(78, 12)
        Me.LinkLabel_OH.TabIndex = 1
        Me.LinkLabel_OH.TabStop = True
        Me.LinkLabel_OH.Text = "オンラインヘルプ"
        Me.LinkLabel_OH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelMain
        '
        Me.PanelMain.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelMain.Controls.Add(Me.WebMain)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Size = New System.Drawing.Size(788, 469)
        Me.PanelMain.TabIndex = 21
        '
        'WebMain
        '
        Me.WebMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebMain.Location = New System.Drawing.Point(0, 0)
        Me.WebMain.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebMain.Name = "WebMain"
        Me.WebMain.Size = New System.Drawing.Size(784, 465)
        Me.WebMain.TabIndex = 18
        Me.WebMain.TabStop = False
        Me.WebMain.Url = New System.Uri("", System.UriKind.Relative)
        '
        'PanelSetup
        '
        Me.PanelSetup.Controls.Add(Me.TabS)
        Me.PanelSetup.Controls.Add(Me.CheckBoxKessan)
        Me.PanelSetup.Controls.Add(Me.PictureBox_D0)
        Me.PanelSetup.Controls.Add(Me.PictureBox_OH)
        Me.PanelSetup.Controls.Add(Me.PictureBox_D1)
        Me.PanelSetup.Controls.Add(Me.LinkLabel_OH)
        Me.PanelSetup.Controls.Add(Me.CheckBoxIndex)
        Me.PanelSetup.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSetup.Location = New System.Drawing.Point(0, 469)
        Me.PanelSetup.Name = "PanelSetup"
        Me.PanelSetup.Size = New System.Drawing.Size(788, 194)
        Me.PanelSetup.TabIndex = 0
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(788, 735)
        Me.Controls.Add(Me.PBar)
        Me.Controls.Add(Me.ButtonMakeShortCut)
        Me.Controls.Add(Me.PanelSetup)
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.ButtonExit)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(800, 768)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(800, 768)
        Me.Name = "FormMain"
        Me.Text = "トレードランチャ"
        CType(Me.PictureBanner_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBanner_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBanner_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBanner_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_D0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_D1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabS.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.PictureBox_S1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_S2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.PictureBox_O2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_O1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.PictureBox_M2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_M1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.PictureBox_C2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_C1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageMKSP.ResumeLayout(False)
        Me.TabPageMKSP.PerformLayout()
        CType(Me.UpDownMksCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_OH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.PanelSetup.ResumeLayout(False)
        Me.PanelSetup.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelUserName As System.Windows.Forms.Label
    Friend WithEvents ButtonMakeShortCut As System.Windows.Forms.Button
    Friend WithEvents ButtonSbiPath As System.Windows.Forms.Button
    Friend WithEvents TextSbiPath As System.Windows.Forms.TextBox
    Friend WithEvents LabelPath As System.Windows.Forms.Label
    Friend WithEvents LabelOrderPW As System.Windows.Forms.Label
    Friend WithEvents Label2PW As System.Windows.Forms.Label
    Friend WithEvents TextSbiOrderPW As System.Windows.Forms.TextBox
    Friend WithEvents TextSbiPW As System.Windows.Forms.TextBox
    Friend WithEvents TextSbiUserName As System.Windows.Forms.TextBox
    Friend WithEvents TextNtpPW As System.Windows.Forms.TextBox
    Friend WithEvents LabelNtpPW As System.Windows.Forms.Label
    Friend WithEvents TextNtpID As System.Windows.Forms.TextBox
    Friend WithEvents LabelNtpID As System.Windows.Forms.Label
    Friend WithEvents TabS As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents ImageListTab As System.Windows.Forms.ImageList
    Friend WithEvents TextNshPW As System.Windows.Forms.TextBox
    Friend WithEvents LabelNshPW As System.Windows.Forms.Label
    Friend WithEvents LabelNshID As System.Windows.Forms.Label
    Friend WithEvents TextNshID As System.Windows.Forms.TextBox
    Friend WithEvents TextHtkOrderPW As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextHtkPW As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextHtkID As System.Windows.Forms.TextBox
    Friend WithEvents ButtonExit As System.Windows.Forms.Button
    Friend WithEvents ToolTipMain As System.Windows.Forms.ToolTip
    Friend WithEvents OpenFileDialogExe As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PictureBanner_0 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBanner_1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBanner_2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBanner_3 As System.Windows.Forms.PictureBox
    Friend WithEvents LinkLabel_S2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel_S1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel_OH As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel_O2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel_O1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel_M2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel_M1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel_C2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel_C1 As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBox_OH As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_S1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_S2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_O2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_O1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_M2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_M1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_C2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_C1 As System.Windows.Forms.PictureBox
    Friend WithEvents TimerStart As System.Windows.Forms.Timer
    Friend WithEvents TimerFin As System.Windows.Forms.Timer
    Friend WithEvents PBar As System.Windows.Forms.ProgressBar
    Friend WithEvents CheckBoxIndex As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxKessan As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox_D0 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_D1 As System.Windows.Forms.PictureBox
    Friend WithEvents LabelNtpShortcut As System.Windows.Forms.Label
    Friend WithEvents TextNtpShortcut As System.Windows.Forms.TextBox
    Friend WithEvents LabelRequireSbi As System.Windows.Forms.Label
    Friend WithEvents LabelRequireNtp As System.Windows.Forms.Label
    Friend WithEvents LabelRequireNsh As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents PanelSetup As System.Windows.Forms.Panel
    Friend WithEvents TabPageMKSP As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents TextMksID As System.Windows.Forms.TextBox
    Friend WithEvents TextMksPW As System.Windows.Forms.TextBox
    Friend WithEvents TextMksPath As System.Windows.Forms.TextBox
    Friend WithEvents LabelMksPath As System.Windows.Forms.Label
    Friend WithEvents LabelMksID As System.Windows.Forms.Label
    Friend WithEvents LabelMksPW As System.Windows.Forms.Label
    Friend WithEvents ButtonMksPath As System.Windows.Forms.Button
    Friend WithEvents UpDownMksCode As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelMksCode As System.Windows.Forms.Label
    Friend WithEvents WebMain As System.Windows.Forms.WebBrowser
End Class
