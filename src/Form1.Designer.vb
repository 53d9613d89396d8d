<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.讀取PDF = New System.Windows.Forms.ToolStripDropDownButton()
        Me.統一ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.全家ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.授權 = New System.Windows.Forms.ToolStripButton()
        Me.www1 = New System.Windows.Forms.WebBrowser()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(38, 38)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.讀取PDF, Me.ToolStripButton2, Me.授權})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(764, 45)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        '讀取PDF
        '
        Me.讀取PDF.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.統一ToolStripMenuItem, Me.全家ToolStripMenuItem})
        Me.讀取PDF.Image = My.Resources.Resources.pdf
        Me.讀取PDF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.讀取PDF.Name = "讀取PDF"
        Me.讀取PDF.Size = New System.Drawing.Size(122, 42)
        Me.讀取PDF.Text = "讀取PDF"
        '
        '統一ToolStripMenuItem
        '
        Me.統一ToolStripMenuItem.Name = "統一ToolStripMenuItem"
        Me.統一ToolStripMenuItem.Size = New System.Drawing.Size(180, 24)
        Me.統一ToolStripMenuItem.Text = "統一"
        '
        '全家ToolStripMenuItem
        '
        Me.全家ToolStripMenuItem.Name = "全家ToolStripMenuItem"
        Me.全家ToolStripMenuItem.Size = New System.Drawing.Size(180, 24)
        Me.全家ToolStripMenuItem.Text = "全家"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Image = My.Resources.Resources.print
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(83, 42)
        Me.ToolStripButton2.Text = "列印"
        '
        '授權
        '
        Me.授權.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.授權.Image = My.Resources.Resources.lcpay
        Me.授權.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.授權.Name = "授權"
        Me.授權.Size = New System.Drawing.Size(83, 42)
        Me.授權.Text = "授權"
        '
        'www1
        '
        Me.www1.AllowWebBrowserDrop = False
        Me.www1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.www1.Location = New System.Drawing.Point(0, 45)
        Me.www1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.www1.Name = "www1"
        Me.www1.ScriptErrorsSuppressed = True
        Me.www1.Size = New System.Drawing.Size(764, 427)
        Me.www1.TabIndex = 2
        '
        'Form1
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(764, 472)
        Me.Controls.Add(Me.www1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Name = "Form1"
        Me.Text = "PDF_Print 賣家印單工具"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents www1 As WebBrowser
    Friend WithEvents ToolStripButton2 As ToolStripButton
    Friend WithEvents 授權 As ToolStripButton
    Friend WithEvents 讀取PDF As ToolStripDropDownButton
    Friend WithEvents 統一ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 全家ToolStripMenuItem As ToolStripMenuItem
End Class
