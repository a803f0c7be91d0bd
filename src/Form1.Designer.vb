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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.tab = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.lv = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.PropertyGrid1 = New System.Windows.Forms.PropertyGrid()
        Me.statusstrip = New System.Windows.Forms.StatusStrip()
        Me.pg = New System.Windows.Forms.ToolStripProgressBar()
        Me.status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.bAdd = New System.Windows.Forms.ToolStripButton()
        Me.bDel = New System.Windows.Forms.ToolStripButton()
        Me.bConv = New System.Windows.Forms.ToolStripButton()
        Me.bStop = New System.Windows.Forms.ToolStripButton()
        Me.bConf = New System.Windows.Forms.ToolStripButton()
        Me.bHelp = New System.Windows.Forms.ToolStripButton()
        Me.bExit = New System.Windows.Forms.ToolStripButton()
        Me.tab.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.statusstrip.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tab
        '
        Me.tab.AllowDrop = True
        Me.tab.Controls.Add(Me.TabPage1)
        Me.tab.Controls.Add(Me.TabPage2)
        Me.tab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab.Location = New System.Drawing.Point(0, 40)
        Me.tab.Name = "tab"
        Me.tab.SelectedIndex = 0
        Me.tab.Size = New System.Drawing.Size(611, 331)
        Me.tab.TabIndex = 4
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lv)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(603, 306)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "変換ファイル"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lv
        '
        Me.lv.AllowDrop = True
        Me.lv.BackColor = System.Drawing.Color.White
        Me.lv.BackgroundImage = CType(resources.GetObject("lv.BackgroundImage"), System.Drawing.Image)
        Me.lv.BackgroundImageTiled = True
        Me.lv.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lv.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lv.FullRowSelect = True
        Me.lv.GridLines = True
        Me.lv.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lv.Location = New System.Drawing.Point(3, 3)
        Me.lv.Name = "lv"
        Me.lv.Size = New System.Drawing.Size(597, 300)
        Me.lv.TabIndex = 0
        Me.lv.UseCompatibleStateImageBehavior = False
        Me.lv.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "ファイル"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.PropertyGrid1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(603, 306)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "オプション"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'PropertyGrid1
        '
        Me.PropertyGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid1.Location = New System.Drawing.Point(3, 3)
        Me.PropertyGrid1.Name = "PropertyGrid1"
        Me.PropertyGrid1.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid1.Size = New System.Drawing.Size(597, 300)
        Me.PropertyGrid1.TabIndex = 3
        Me.PropertyGrid1.ToolbarVisible = False
        '
        'statusstrip
        '
        Me.statusstrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pg, Me.status})
        Me.statusstrip.Location = New System.Drawing.Point(0, 371)
        Me.statusstrip.Name = "statusstrip"
        Me.statusstrip.Size = New System.Drawing.Size(611, 22)
        Me.statusstrip.TabIndex = 5
        Me.statusstrip.Text = "StatusStrip1"
        '
        'pg
        '
        Me.pg.Name = "pg"
        Me.pg.Size = New System.Drawing.Size(117, 16)
        '
        'status
        '
        Me.status.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.status.Name = "status"
        Me.status.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.status.Size = New System.Drawing.Size(477, 17)
        Me.status.Spring = True
        Me.status.Text = "変換ファイルをリストにドラッグアンドドロップしてください。"
        Me.status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.bAdd, Me.bDel, Me.bConv, Me.bStop, Me.bConf, Me.bHelp, Me.bExit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(611, 40)
        Me.ToolStrip1.TabIndex = 6
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'bAdd
        '
        Me.bAdd.Image = CType(resources.GetObject("bAdd.Image"), System.Drawing.Image)
        Me.bAdd.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.bAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.bAdd.Name = "bAdd"
        Me.bAdd.Size = New System.Drawing.Size(81, 37)
        Me.bAdd.Text = "追加(&A)"
        '
        'bDel
        '
        Me.bDel.Enabled = False
        Me.bDel.Image = CType(resources.GetObject("bDel.Image"), System.Drawing.Image)
        Me.bDel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.bDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.bDel.Name = "bDel"
        Me.bDel.Size = New System.Drawing.Size(81, 37)
        Me.bDel.Text = "削除(&D)"
        '
        'bConv
        '
        Me.bConv.Enabled = False
        Me.bConv.Image = CType(resources.GetObject("bConv.Image"), System.Drawing.Image)
        Me.bConv.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.bConv.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.bConv.Name = "bConv"
        Me.bConv.Size = New System.Drawing.Size(81, 37)
        Me.bConv.Text = "変換(&C)"
        '
        'bStop
        '
        Me.bStop.Enabled = False
        Me.bStop.Image = CType(resources.GetObject("bStop.Image"), System.Drawing.Image)
        Me.bStop.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.bStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.bStop.Name = "bStop"
        Me.bStop.Size = New System.Drawing.Size(80, 37)
        Me.bStop.Text = "中止(&X)"
        '
        'bConf
        '
        Me.bConf.Image = CType(resources.GetObject("bConf.Image"), System.Drawing.Image)
        Me.bConf.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.bConf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.bConf.Name = "bConf"
        Me.bConf.Size = New System.Drawing.Size(100, 37)
        Me.bConf.Text = "オプション(&O)"
        '
        'bHelp
        '
        Me.bHelp.Image = CType(resources.GetObject("bHelp.Image"), System.Drawing.Image)
        Me.bHelp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.bHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.bHelp.Name = "bHelp"
        Me.bHelp.Size = New System.Drawing.Size(86, 37)
        Me.bHelp.Text = "ヘルプ(&H)"
        '
        'bExit
        '
        Me.bExit.Image = CType(resources.GetObject("bExit.Image"), System.Drawing.Image)
        Me.bExit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.bExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.bExit.Name = "bExit"
        Me.bExit.Size = New System.Drawing.Size(81, 37)
        Me.bExit.Text = "終了(&Q)"
        '
        'Form1
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(611, 393)
        Me.Controls.Add(Me.tab)
        Me.Controls.Add(Me.statusstrip)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "hangousuihan 0.2.6"
        Me.tab.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.statusstrip.ResumeLayout(False)
        Me.statusstrip.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tab As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents PropertyGrid1 As System.Windows.Forms.PropertyGrid
    Friend WithEvents statusstrip As System.Windows.Forms.StatusStrip
    Friend WithEvents pg As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents bAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents bDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents bConv As System.Windows.Forms.ToolStripButton
    Friend WithEvents bStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents bExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents bHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents bConf As System.Windows.Forms.ToolStripButton
    Friend WithEvents lv As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader

End Class
