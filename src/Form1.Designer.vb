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
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.圖片ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.輸入圖片ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.輸出圖片ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.剪貼簿ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.複製圖片ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.貼上圖片ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.檢視比例ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.抽取線稿ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TrackBar2 = New System.Windows.Forms.TrackBar()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.TrackBar3 = New System.Windows.Forms.TrackBar()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TrackBar4 = New System.Windows.Forms.TrackBar()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.圖片ToolStripMenuItem, Me.剪貼簿ToolStripMenuItem, Me.檢視比例ToolStripMenuItem, Me.抽取線稿ToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1212, 27)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '圖片ToolStripMenuItem
        '
        Me.圖片ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.輸入圖片ToolStripMenuItem, Me.輸出圖片ToolStripMenuItem})
        Me.圖片ToolStripMenuItem.Name = "圖片ToolStripMenuItem"
        Me.圖片ToolStripMenuItem.Size = New System.Drawing.Size(51, 23)
        Me.圖片ToolStripMenuItem.Text = "圖片"
        '
        '輸入圖片ToolStripMenuItem
        '
        Me.輸入圖片ToolStripMenuItem.Name = "輸入圖片ToolStripMenuItem"
        Me.輸入圖片ToolStripMenuItem.Size = New System.Drawing.Size(144, 26)
        Me.輸入圖片ToolStripMenuItem.Text = "輸入圖片"
        '
        '輸出圖片ToolStripMenuItem
        '
        Me.輸出圖片ToolStripMenuItem.Name = "輸出圖片ToolStripMenuItem"
        Me.輸出圖片ToolStripMenuItem.Size = New System.Drawing.Size(144, 26)
        Me.輸出圖片ToolStripMenuItem.Text = "輸出圖片"
        '
        '剪貼簿ToolStripMenuItem
        '
        Me.剪貼簿ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.複製圖片ToolStripMenuItem, Me.貼上圖片ToolStripMenuItem})
        Me.剪貼簿ToolStripMenuItem.Name = "剪貼簿ToolStripMenuItem"
        Me.剪貼簿ToolStripMenuItem.Size = New System.Drawing.Size(66, 23)
        Me.剪貼簿ToolStripMenuItem.Text = "剪貼簿"
        '
        '複製圖片ToolStripMenuItem
        '
        Me.複製圖片ToolStripMenuItem.Name = "複製圖片ToolStripMenuItem"
        Me.複製圖片ToolStripMenuItem.Size = New System.Drawing.Size(144, 26)
        Me.複製圖片ToolStripMenuItem.Text = "複製圖片"
        '
        '貼上圖片ToolStripMenuItem
        '
        Me.貼上圖片ToolStripMenuItem.Name = "貼上圖片ToolStripMenuItem"
        Me.貼上圖片ToolStripMenuItem.Size = New System.Drawing.Size(144, 26)
        Me.貼上圖片ToolStripMenuItem.Text = "貼上圖片"
        '
        '檢視比例ToolStripMenuItem
        '
        Me.檢視比例ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5})
        Me.檢視比例ToolStripMenuItem.Name = "檢視比例ToolStripMenuItem"
        Me.檢視比例ToolStripMenuItem.Size = New System.Drawing.Size(81, 23)
        Me.檢視比例ToolStripMenuItem.Text = "檢視比例"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(127, 26)
        Me.ToolStripMenuItem2.Text = "100%"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(127, 26)
        Me.ToolStripMenuItem3.Text = "50%"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(127, 26)
        Me.ToolStripMenuItem4.Text = "25%"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(127, 26)
        Me.ToolStripMenuItem5.Text = "12.5%"
        '
        '抽取線稿ToolStripMenuItem
        '
        Me.抽取線稿ToolStripMenuItem.Name = "抽取線稿ToolStripMenuItem"
        Me.抽取線稿ToolStripMenuItem.Size = New System.Drawing.Size(81, 23)
        Me.抽取線稿ToolStripMenuItem.Text = "抽取線稿"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(17, 86)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(100, 50)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(323, 252)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(100, 50)
        Me.PictureBox2.TabIndex = 2
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Location = New System.Drawing.Point(486, 252)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(68, 46)
        Me.PictureBox3.TabIndex = 3
        Me.PictureBox3.TabStop = False
        Me.PictureBox3.Visible = False
        '
        'TrackBar1
        '
        Me.TrackBar1.Location = New System.Drawing.Point(403, 30)
        Me.TrackBar1.Maximum = 3
        Me.TrackBar1.Minimum = 1
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(98, 56)
        Me.TrackBar1.TabIndex = 4
        Me.TrackBar1.Value = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("標楷體", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label1.Location = New System.Drawing.Point(291, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(118, 30)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "平滑度:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("標楷體", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(148, 30)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "線條粗細:"
        '
        'TrackBar2
        '
        Me.TrackBar2.Location = New System.Drawing.Point(138, 27)
        Me.TrackBar2.Maximum = 3
        Me.TrackBar2.Minimum = 1
        Me.TrackBar2.Name = "TrackBar2"
        Me.TrackBar2.Size = New System.Drawing.Size(157, 56)
        Me.TrackBar2.TabIndex = 7
        Me.TrackBar2.Value = 1
        '
        'PictureBox4
        '
        Me.PictureBox4.Location = New System.Drawing.Point(654, 217)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(84, 84)
        Me.PictureBox4.TabIndex = 8
        Me.PictureBox4.TabStop = False
        Me.PictureBox4.Visible = False
        '
        'TrackBar3
        '
        Me.TrackBar3.Location = New System.Drawing.Point(607, 30)
        Me.TrackBar3.Maximum = 9
        Me.TrackBar3.Minimum = 1
        Me.TrackBar3.Name = "TrackBar3"
        Me.TrackBar3.Size = New System.Drawing.Size(173, 56)
        Me.TrackBar3.TabIndex = 9
        Me.TrackBar3.Value = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("標楷體", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label3.Location = New System.Drawing.Point(496, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(118, 30)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "粗糙度:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("標楷體", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label4.Location = New System.Drawing.Point(776, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(148, 30)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "加深顏色:"
        '
        'TrackBar4
        '
        Me.TrackBar4.Location = New System.Drawing.Point(930, 30)
        Me.TrackBar4.Maximum = 50
        Me.TrackBar4.Minimum = 10
        Me.TrackBar4.Name = "TrackBar4"
        Me.TrackBar4.Size = New System.Drawing.Size(227, 56)
        Me.TrackBar4.TabIndex = 12
        Me.TrackBar4.Value = 10
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1212, 509)
        Me.Controls.Add(Me.TrackBar4)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TrackBar3)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.TrackBar2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TrackBar1)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.Text = "線稿抽取軟體測試版"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents 圖片ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 輸入圖片ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 輸出圖片ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 檢視比例ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents 剪貼簿ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 複製圖片ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 貼上圖片ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As ToolStripMenuItem
    Friend WithEvents 抽取線稿ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TrackBar1 As TrackBar
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents TrackBar2 As TrackBar
    Friend WithEvents PictureBox4 As PictureBox
    Friend WithEvents TrackBar3 As TrackBar
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents TrackBar4 As TrackBar
End Class
