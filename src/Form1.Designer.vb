<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.txtKeyword = New System.Windows.Forms.TextBox()
        Me.gridRData = New System.Windows.Forms.DataGridView()
        Me.gridHTag = New System.Windows.Forms.DataGridView()
        Me.cmdKensaku = New System.Windows.Forms.Button()
        Me.cmdCheck = New System.Windows.Forms.Button()
        Me.webSourceGet = New System.Windows.Forms.WebBrowser()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cmdSiteDisp = New System.Windows.Forms.Button()
        Me.txtURL = New System.Windows.Forms.TextBox()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdURLClear = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ファイルToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.オプションToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.タイムアウト値ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ファイルに保存ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.閉じるToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.gridRData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridHTag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtKeyword
        '
        Me.txtKeyword.Location = New System.Drawing.Point(12, 51)
        Me.txtKeyword.Name = "txtKeyword"
        Me.txtKeyword.Size = New System.Drawing.Size(311, 19)
        Me.txtKeyword.TabIndex = 0
        '
        'gridRData
        '
        Me.gridRData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gridRData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridRData.Location = New System.Drawing.Point(12, 76)
        Me.gridRData.Name = "gridRData"
        Me.gridRData.RowTemplate.Height = 21
        Me.gridRData.Size = New System.Drawing.Size(311, 346)
        Me.gridRData.TabIndex = 1
        '
        'gridHTag
        '
        Me.gridHTag.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridHTag.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridHTag.Location = New System.Drawing.Point(418, 95)
        Me.gridHTag.Name = "gridHTag"
        Me.gridHTag.RowTemplate.Height = 21
        Me.gridHTag.Size = New System.Drawing.Size(585, 343)
        Me.gridHTag.TabIndex = 2
        '
        'cmdKensaku
        '
        Me.cmdKensaku.Location = New System.Drawing.Point(329, 39)
        Me.cmdKensaku.Name = "cmdKensaku"
        Me.cmdKensaku.Size = New System.Drawing.Size(83, 42)
        Me.cmdKensaku.TabIndex = 3
        Me.cmdKensaku.Text = "検索"
        Me.cmdKensaku.UseVisualStyleBackColor = True
        '
        'cmdCheck
        '
        Me.cmdCheck.Location = New System.Drawing.Point(329, 180)
        Me.cmdCheck.Name = "cmdCheck"
        Me.cmdCheck.Size = New System.Drawing.Size(83, 42)
        Me.cmdCheck.TabIndex = 4
        Me.cmdCheck.Text = "見出しチェック"
        Me.cmdCheck.UseVisualStyleBackColor = True
        '
        'webSourceGet
        '
        Me.webSourceGet.Location = New System.Drawing.Point(543, 103)
        Me.webSourceGet.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webSourceGet.Name = "webSourceGet"
        Me.webSourceGet.Size = New System.Drawing.Size(186, 108)
        Me.webSourceGet.TabIndex = 5
        Me.webSourceGet.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(349, 103)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(63, 63)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'cmdSiteDisp
        '
        Me.cmdSiteDisp.Location = New System.Drawing.Point(329, 240)
        Me.cmdSiteDisp.Name = "cmdSiteDisp"
        Me.cmdSiteDisp.Size = New System.Drawing.Size(83, 42)
        Me.cmdSiteDisp.TabIndex = 7
        Me.cmdSiteDisp.Text = "サイト表示"
        Me.cmdSiteDisp.UseVisualStyleBackColor = True
        '
        'txtURL
        '
        Me.txtURL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtURL.Location = New System.Drawing.Point(12, 428)
        Me.txtURL.Name = "txtURL"
        Me.txtURL.Size = New System.Drawing.Size(311, 19)
        Me.txtURL.TabIndex = 8
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.Location = New System.Drawing.Point(920, 39)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(83, 42)
        Me.cmdSave.TabIndex = 9
        Me.cmdSave.Text = "保存"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdURLClear
        '
        Me.cmdURLClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdURLClear.Location = New System.Drawing.Point(329, 405)
        Me.cmdURLClear.Name = "cmdURLClear"
        Me.cmdURLClear.Size = New System.Drawing.Size(83, 42)
        Me.cmdURLClear.TabIndex = 10
        Me.cmdURLClear.Text = "URLクリア"
        Me.cmdURLClear.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルToolStripMenuItem, Me.オプションToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1015, 24)
        Me.MenuStrip1.TabIndex = 11
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ファイルToolStripMenuItem
        '
        Me.ファイルToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルに保存ToolStripMenuItem, Me.閉じるToolStripMenuItem})
        Me.ファイルToolStripMenuItem.Name = "ファイルToolStripMenuItem"
        Me.ファイルToolStripMenuItem.Size = New System.Drawing.Size(53, 20)
        Me.ファイルToolStripMenuItem.Text = "ファイル"
        '
        'オプションToolStripMenuItem
        '
        Me.オプションToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.タイムアウト値ToolStripMenuItem})
        Me.オプションToolStripMenuItem.Name = "オプションToolStripMenuItem"
        Me.オプションToolStripMenuItem.Size = New System.Drawing.Size(63, 20)
        Me.オプションToolStripMenuItem.Text = "オプション"
        '
        'タイムアウト値ToolStripMenuItem
        '
        Me.タイムアウト値ToolStripMenuItem.Name = "タイムアウト値ToolStripMenuItem"
        Me.タイムアウト値ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.タイムアウト値ToolStripMenuItem.Text = "設定"
        '
        'ファイルに保存ToolStripMenuItem
        '
        Me.ファイルに保存ToolStripMenuItem.Name = "ファイルに保存ToolStripMenuItem"
        Me.ファイルに保存ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ファイルに保存ToolStripMenuItem.Text = "ファイルに保存"
        '
        '閉じるToolStripMenuItem
        '
        Me.閉じるToolStripMenuItem.Name = "閉じるToolStripMenuItem"
        Me.閉じるToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.閉じるToolStripMenuItem.Text = "閉じる"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1015, 450)
        Me.Controls.Add(Me.cmdURLClear)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.txtURL)
        Me.Controls.Add(Me.cmdSiteDisp)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.webSourceGet)
        Me.Controls.Add(Me.cmdCheck)
        Me.Controls.Add(Me.cmdKensaku)
        Me.Controls.Add(Me.gridHTag)
        Me.Controls.Add(Me.gridRData)
        Me.Controls.Add(Me.txtKeyword)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.Text = "見出しチェッカー"
        CType(Me.gridRData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridHTag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtKeyword As TextBox
    Friend WithEvents gridRData As DataGridView
    Friend WithEvents gridHTag As DataGridView
    Friend WithEvents cmdKensaku As Button
    Friend WithEvents cmdCheck As Button
    Friend WithEvents webSourceGet As WebBrowser
    Friend WithEvents Button1 As Button
    Friend WithEvents cmdSiteDisp As Button
    Friend WithEvents txtURL As TextBox
    Friend WithEvents cmdSave As Button
    Friend WithEvents cmdURLClear As Button
    Friend WithEvents Timer1 As Timer
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents ファイルToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ファイルに保存ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 閉じるToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents オプションToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents タイムアウト値ToolStripMenuItem As ToolStripMenuItem
End Class
