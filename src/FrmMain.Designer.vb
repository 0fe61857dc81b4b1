<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.PicScreen = New System.Windows.Forms.PictureBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MazeCopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmrSign = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tsslLevel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslPosition = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslScreenView = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslClip = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lstLevel = New System.Windows.Forms.ListBox()
        CType(Me.PicScreen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PicScreen
        '
        Me.PicScreen.BackColor = System.Drawing.Color.Black
        Me.PicScreen.ContextMenuStrip = Me.ContextMenuStrip1
        Me.PicScreen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PicScreen.Location = New System.Drawing.Point(0, 0)
        Me.PicScreen.Name = "PicScreen"
        Me.PicScreen.Size = New System.Drawing.Size(292, 244)
        Me.PicScreen.TabIndex = 0
        Me.PicScreen.TabStop = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MazeCopyToolStripMenuItem, Me.CancelToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.ShowImageMargin = False
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(228, 48)
        '
        'MazeCopyToolStripMenuItem
        '
        Me.MazeCopyToolStripMenuItem.Name = "MazeCopyToolStripMenuItem"
        Me.MazeCopyToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.MazeCopyToolStripMenuItem.Text = "迷路の画像をクリップボードにコピーする"
        Me.MazeCopyToolStripMenuItem.ToolTipText = "クリアした時は、辿った経路もコピーに含まれます。"
        '
        'CancelToolStripMenuItem
        '
        Me.CancelToolStripMenuItem.Name = "CancelToolStripMenuItem"
        Me.CancelToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.CancelToolStripMenuItem.Text = "このメニューを閉じる"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslLevel, Me.tsslPosition, Me.tsslScreenView, Me.tsslClip})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 244)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(292, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tsslLevel
        '
        Me.tsslLevel.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tsslLevel.BorderStyle = System.Windows.Forms.Border3DStyle.Raised
        Me.tsslLevel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tsslLevel.Name = "tsslLevel"
        Me.tsslLevel.Size = New System.Drawing.Size(44, 17)
        Me.tsslLevel.Text = "Level"
        '
        'tsslPosition
        '
        Me.tsslPosition.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tsslPosition.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tsslPosition.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tsslPosition.Name = "tsslPosition"
        Me.tsslPosition.Size = New System.Drawing.Size(57, 17)
        Me.tsslPosition.Text = "Position"
        '
        'tsslScreenView
        '
        Me.tsslScreenView.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tsslScreenView.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tsslScreenView.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tsslScreenView.Name = "tsslScreenView"
        Me.tsslScreenView.Size = New System.Drawing.Size(69, 17)
        Me.tsslScreenView.Text = "ScreenView"
        '
        'tsslClip
        '
        Me.tsslClip.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tsslClip.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tsslClip.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tsslClip.Name = "tsslClip"
        Me.tsslClip.Size = New System.Drawing.Size(33, 17)
        Me.tsslClip.Text = "Clip"
        '
        'lstLevel
        '
        Me.lstLevel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lstLevel.BackColor = System.Drawing.Color.DimGray
        Me.lstLevel.Font = New System.Drawing.Font("ＭＳ ゴシック", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstLevel.ForeColor = System.Drawing.Color.Black
        Me.lstLevel.FormattingEnabled = True
        Me.lstLevel.ItemHeight = 21
        Me.lstLevel.Items.AddRange(New Object() {" やさしい", "  あいだ", "むずかしい"})
        Me.lstLevel.Location = New System.Drawing.Point(0, 0)
        Me.lstLevel.Name = "lstLevel"
        Me.lstLevel.Size = New System.Drawing.Size(118, 67)
        Me.lstLevel.TabIndex = 3
        Me.lstLevel.Visible = False
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.Controls.Add(Me.lstLevel)
        Me.Controls.Add(Me.PicScreen)
        Me.Controls.Add(Me.StatusStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmMain"
        Me.Text = "迷図"
        CType(Me.PicScreen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PicScreen As System.Windows.Forms.PictureBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MazeCopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrSign As System.Windows.Forms.Timer
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tsslLevel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslPosition As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslScreenView As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslClip As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lstLevel As System.Windows.Forms.ListBox
    Friend WithEvents CancelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
