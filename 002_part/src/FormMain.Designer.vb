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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.TxtEq = New System.Windows.Forms.TextBox()
        Me.BtnStart = New System.Windows.Forms.Button()
        Me.LblEq = New System.Windows.Forms.Label()
        Me.BtnNext = New System.Windows.Forms.Button()
        Me.BtnJudge = New System.Windows.Forms.Button()
        Me.TxtMyAns = New System.Windows.Forms.TextBox()
        Me.LblMyAns = New System.Windows.Forms.Label()
        Me.LblProcess = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ファイルFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.もう一度AToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.閉じるCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ソフトウェアキーボードKToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.問題シートPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ヘルプHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.操作説明MToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.バージョン情報ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GBHowToSolve = New System.Windows.Forms.GroupBox()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.PicProcess = New System.Windows.Forms.PictureBox()
        Me.VSBProcess = New System.Windows.Forms.VScrollBar()
        Me.LblAdvice = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.LblRemain = New System.Windows.Forms.Label()
        Me.BtnThrough = New System.Windows.Forms.Button()
        Me.HSBProcess = New System.Windows.Forms.HScrollBar()
        Me.LblCorner = New System.Windows.Forms.Label()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PicAdvice = New System.Windows.Forms.PictureBox()
        Me.LblDmy = New System.Windows.Forms.Label()
        Me.GBInput = New System.Windows.Forms.GroupBox()
        Me.LblInput = New System.Windows.Forms.Label()
        Me.VSBAdvice = New System.Windows.Forms.VScrollBar()
        Me.LblQNumber = New System.Windows.Forms.Label()
        Me.BtnNextEquation = New System.Windows.Forms.Button()
        Me.MenuStrip1.SuspendLayout()
        Me.GBHowToSolve.SuspendLayout()
        CType(Me.PicProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicAdvice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GBInput.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxtEq
        '
        Me.TxtEq.Location = New System.Drawing.Point(15, 60)
        Me.TxtEq.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TxtEq.Name = "TxtEq"
        Me.TxtEq.Size = New System.Drawing.Size(222, 25)
        Me.TxtEq.TabIndex = 0
        '
        'BtnStart
        '
        Me.BtnStart.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnStart.Location = New System.Drawing.Point(348, 313)
        Me.BtnStart.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BtnStart.Name = "BtnStart"
        Me.BtnStart.Size = New System.Drawing.Size(70, 25)
        Me.BtnStart.TabIndex = 4
        Me.BtnStart.Text = "開　始"
        Me.BtnStart.UseVisualStyleBackColor = True
        '
        'LblEq
        '
        Me.LblEq.AutoSize = True
        Me.LblEq.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblEq.Location = New System.Drawing.Point(12, 37)
        Me.LblEq.Name = "LblEq"
        Me.LblEq.Size = New System.Drawing.Size(68, 18)
        Me.LblEq.TabIndex = 5
        Me.LblEq.Text = "２次方程式"
        '
        'BtnNext
        '
        Me.BtnNext.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnNext.Location = New System.Drawing.Point(348, 346)
        Me.BtnNext.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BtnNext.Name = "BtnNext"
        Me.BtnNext.Size = New System.Drawing.Size(70, 25)
        Me.BtnNext.TabIndex = 162
        Me.BtnNext.Text = "次　へ"
        Me.BtnNext.UseVisualStyleBackColor = True
        '
        'BtnJudge
        '
        Me.BtnJudge.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnJudge.Location = New System.Drawing.Point(348, 441)
        Me.BtnJudge.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BtnJudge.Name = "BtnJudge"
        Me.BtnJudge.Size = New System.Drawing.Size(70, 25)
        Me.BtnJudge.TabIndex = 210
        Me.BtnJudge.Text = "解　答"
        Me.BtnJudge.UseVisualStyleBackColor = True
        '
        'TxtMyAns
        '
        Me.TxtMyAns.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtMyAns.Location = New System.Drawing.Point(348, 408)
        Me.TxtMyAns.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TxtMyAns.Name = "TxtMyAns"
        Me.TxtMyAns.Size = New System.Drawing.Size(260, 25)
        Me.TxtMyAns.TabIndex = 211
        '
        'LblMyAns
        '
        Me.LblMyAns.AutoSize = True
        Me.LblMyAns.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblMyAns.Location = New System.Drawing.Point(345, 386)
        Me.LblMyAns.Name = "LblMyAns"
        Me.LblMyAns.Size = New System.Drawing.Size(44, 18)
        Me.LblMyAns.TabIndex = 212
        Me.LblMyAns.Text = "解答欄"
        '
        'LblProcess
        '
        Me.LblProcess.AutoSize = True
        Me.LblProcess.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblProcess.Location = New System.Drawing.Point(18, 159)
        Me.LblProcess.Name = "LblProcess"
        Me.LblProcess.Size = New System.Drawing.Size(44, 18)
        Me.LblProcess.TabIndex = 213
        Me.LblProcess.Text = "解き方"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルFToolStripMenuItem, Me.ToolStripMenuItem1, Me.ヘルプHToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(7, 3, 0, 3)
        Me.MenuStrip1.Size = New System.Drawing.Size(742, 25)
        Me.MenuStrip1.TabIndex = 215
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ファイルFToolStripMenuItem
        '
        Me.ファイルFToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.もう一度AToolStripMenuItem, Me.閉じるCToolStripMenuItem})
        Me.ファイルFToolStripMenuItem.Name = "ファイルFToolStripMenuItem"
        Me.ファイルFToolStripMenuItem.Size = New System.Drawing.Size(67, 19)
        Me.ファイルFToolStripMenuItem.Text = "ファイル(&F)"
        '
        'もう一度AToolStripMenuItem
        '
        Me.もう一度AToolStripMenuItem.Name = "もう一度AToolStripMenuItem"
        Me.もう一度AToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.もう一度AToolStripMenuItem.Text = "もう一度(&A)"
        '
        '閉じるCToolStripMenuItem
        '
        Me.閉じるCToolStripMenuItem.Name = "閉じるCToolStripMenuItem"
        Me.閉じるCToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.閉じるCToolStripMenuItem.Text = "閉じる(&C)"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ソフトウェアキーボードKToolStripMenuItem, Me.問題シートPToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(60, 19)
        Me.ToolStripMenuItem1.Text = "ツール(&T)"
        '
        'ソフトウェアキーボードKToolStripMenuItem
        '
        Me.ソフトウェアキーボードKToolStripMenuItem.Name = "ソフトウェアキーボードKToolStripMenuItem"
        Me.ソフトウェアキーボードKToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.ソフトウェアキーボードKToolStripMenuItem.Text = "ソフトウェアキーボード(&K)"
        '
        '問題シートPToolStripMenuItem
        '
        Me.問題シートPToolStripMenuItem.Name = "問題シートPToolStripMenuItem"
        Me.問題シートPToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.問題シートPToolStripMenuItem.Text = "問題シート(&P)"
        '
        'ヘルプHToolStripMenuItem
        '
        Me.ヘルプHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.操作説明MToolStripMenuItem, Me.バージョン情報ToolStripMenuItem})
        Me.ヘルプHToolStripMenuItem.Name = "ヘルプHToolStripMenuItem"
        Me.ヘルプHToolStripMenuItem.Size = New System.Drawing.Size(65, 19)
        Me.ヘルプHToolStripMenuItem.Text = "ヘルプ(&H)"
        '
        '操作説明MToolStripMenuItem
        '
        Me.操作説明MToolStripMenuItem.Name = "操作説明MToolStripMenuItem"
        Me.操作説明MToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.操作説明MToolStripMenuItem.Text = "操作説明(&M)"
        '
        'バージョン情報ToolStripMenuItem
        '
        Me.バージョン情報ToolStripMenuItem.Name = "バージョン情報ToolStripMenuItem"
        Me.バージョン情報ToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.バージョン情報ToolStripMenuItem.Text = "バージョン情報 (&A)"
        '
        'GBHowToSolve
        '
        Me.GBHowToSolve.Controls.Add(Me.RadioButton4)
        Me.GBHowToSolve.Controls.Add(Me.RadioButton3)
        Me.GBHowToSolve.Controls.Add(Me.RadioButton2)
        Me.GBHowToSolve.Controls.Add(Me.RadioButton1)
        Me.GBHowToSolve.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GBHowToSolve.Location = New System.Drawing.Point(15, 93)
        Me.GBHowToSolve.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GBHowToSolve.Name = "GBHowToSolve"
        Me.GBHowToSolve.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GBHowToSolve.Size = New System.Drawing.Size(222, 61)
        Me.GBHowToSolve.TabIndex = 216
        Me.GBHowToSolve.TabStop = False
        Me.GBHowToSolve.Text = "解　法"
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButton4.Location = New System.Drawing.Point(118, 34)
        Me.RadioButton4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(74, 22)
        Me.RadioButton4.TabIndex = 3
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "解の公式"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButton3.Location = New System.Drawing.Point(6, 34)
        Me.RadioButton3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(74, 22)
        Me.RadioButton3.TabIndex = 2
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "因数分解"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioButton2.Location = New System.Drawing.Point(118, 17)
        Me.RadioButton2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(98, 22)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "平方根の考え"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(6, 17)
        Me.RadioButton1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(62, 22)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "推　奨"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'PicProcess
        '
        Me.PicProcess.BackColor = System.Drawing.SystemColors.Window
        Me.PicProcess.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PicProcess.Location = New System.Drawing.Point(21, 182)
        Me.PicProcess.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PicProcess.Name = "PicProcess"
        Me.PicProcess.Size = New System.Drawing.Size(302, 285)
        Me.PicProcess.TabIndex = 218
        Me.PicProcess.TabStop = False
        '
        'VSBProcess
        '
        Me.VSBProcess.LargeChange = 1
        Me.VSBProcess.Location = New System.Drawing.Point(305, 182)
        Me.VSBProcess.Name = "VSBProcess"
        Me.VSBProcess.Size = New System.Drawing.Size(18, 267)
        Me.VSBProcess.TabIndex = 219
        '
        'LblAdvice
        '
        Me.LblAdvice.Location = New System.Drawing.Point(351, 161)
        Me.LblAdvice.Name = "LblAdvice"
        Me.LblAdvice.Size = New System.Drawing.Size(77, 18)
        Me.LblAdvice.TabIndex = 223
        Me.LblAdvice.Text = "アドバイス"
        '
        'LblRemain
        '
        Me.LblRemain.AutoSize = True
        Me.LblRemain.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LblRemain.Location = New System.Drawing.Point(395, 386)
        Me.LblRemain.Name = "LblRemain"
        Me.LblRemain.Size = New System.Drawing.Size(69, 18)
        Me.LblRemain.TabIndex = 224
        Me.LblRemain.Text = "LblRemain"
        '
        'BtnThrough
        '
        Me.BtnThrough.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnThrough.Location = New System.Drawing.Point(424, 442)
        Me.BtnThrough.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BtnThrough.Name = "BtnThrough"
        Me.BtnThrough.Size = New System.Drawing.Size(94, 25)
        Me.BtnThrough.TabIndex = 225
        Me.BtnThrough.Text = "スルー(11)"
        Me.BtnThrough.UseVisualStyleBackColor = True
        '
        'HSBProcess
        '
        Me.HSBProcess.Location = New System.Drawing.Point(22, 448)
        Me.HSBProcess.Name = "HSBProcess"
        Me.HSBProcess.Size = New System.Drawing.Size(283, 18)
        Me.HSBProcess.TabIndex = 227
        '
        'LblCorner
        '
        Me.LblCorner.AutoSize = True
        Me.LblCorner.Location = New System.Drawing.Point(213, 386)
        Me.LblCorner.Name = "LblCorner"
        Me.LblCorner.Size = New System.Drawing.Size(64, 18)
        Me.LblCorner.TabIndex = 228
        Me.LblCorner.Text = "LblCorner"
        '
        'PicAdvice
        '
        Me.PicAdvice.BackColor = System.Drawing.SystemColors.Window
        Me.PicAdvice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PicAdvice.Location = New System.Drawing.Point(348, 182)
        Me.PicAdvice.Name = "PicAdvice"
        Me.PicAdvice.Size = New System.Drawing.Size(300, 124)
        Me.PicAdvice.TabIndex = 231
        Me.PicAdvice.TabStop = False
        '
        'LblDmy
        '
        Me.LblDmy.AutoSize = True
        Me.LblDmy.Location = New System.Drawing.Point(444, 349)
        Me.LblDmy.Name = "LblDmy"
        Me.LblDmy.Size = New System.Drawing.Size(53, 18)
        Me.LblDmy.TabIndex = 234
        Me.LblDmy.Text = "LblDmy"
        '
        'GBInput
        '
        Me.GBInput.Controls.Add(Me.LblInput)
        Me.GBInput.Location = New System.Drawing.Point(352, 41)
        Me.GBInput.Name = "GBInput"
        Me.GBInput.Size = New System.Drawing.Size(256, 112)
        Me.GBInput.TabIndex = 235
        Me.GBInput.TabStop = False
        Me.GBInput.Text = "GBInput"
        '
        'LblInput
        '
        Me.LblInput.AutoSize = True
        Me.LblInput.Location = New System.Drawing.Point(20, 26)
        Me.LblInput.Name = "LblInput"
        Me.LblInput.Size = New System.Drawing.Size(56, 18)
        Me.LblInput.TabIndex = 0
        Me.LblInput.Text = "LblInbut"
        '
        'VSBAdvice
        '
        Me.VSBAdvice.Location = New System.Drawing.Point(631, 182)
        Me.VSBAdvice.Name = "VSBAdvice"
        Me.VSBAdvice.Size = New System.Drawing.Size(17, 80)
        Me.VSBAdvice.TabIndex = 236
        '
        'LblQNumber
        '
        Me.LblQNumber.AutoSize = True
        Me.LblQNumber.Location = New System.Drawing.Point(237, 161)
        Me.LblQNumber.Name = "LblQNumber"
        Me.LblQNumber.Size = New System.Drawing.Size(68, 18)
        Me.LblQNumber.TabIndex = 286
        Me.LblQNumber.Text = "…問中…問"
        '
        'BtnNextEquation
        '
        Me.BtnNextEquation.BackColor = System.Drawing.SystemColors.Control
        Me.BtnNextEquation.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnNextEquation.ForeColor = System.Drawing.Color.Blue
        Me.BtnNextEquation.Location = New System.Drawing.Point(557, 440)
        Me.BtnNextEquation.Name = "BtnNextEquation"
        Me.BtnNextEquation.Size = New System.Drawing.Size(78, 27)
        Me.BtnNextEquation.TabIndex = 287
        Me.BtnNextEquation.Text = "次の問題"
        Me.BtnNextEquation.UseVisualStyleBackColor = False
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(742, 534)
        Me.Controls.Add(Me.BtnNextEquation)
        Me.Controls.Add(Me.LblQNumber)
        Me.Controls.Add(Me.VSBAdvice)
        Me.Controls.Add(Me.GBInput)
        Me.Controls.Add(Me.LblDmy)
        Me.Controls.Add(Me.PicAdvice)
        Me.Controls.Add(Me.LblCorner)
        Me.Controls.Add(Me.HSBProcess)
        Me.Controls.Add(Me.BtnThrough)
        Me.Controls.Add(Me.BtnStart)
        Me.Controls.Add(Me.LblRemain)
        Me.Controls.Add(Me.LblAdvice)
        Me.Controls.Add(Me.VSBProcess)
        Me.Controls.Add(Me.PicProcess)
        Me.Controls.Add(Me.GBHowToSolve)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.LblProcess)
        Me.Controls.Add(Me.LblMyAns)
        Me.Controls.Add(Me.TxtMyAns)
        Me.Controls.Add(Me.BtnJudge)
        Me.Controls.Add(Me.BtnNext)
        Me.Controls.Add(Me.LblEq)
        Me.Controls.Add(Me.TxtEq)
        Me.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FormMain"
        Me.Text = "２次方程式指南"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GBHowToSolve.ResumeLayout(False)
        Me.GBHowToSolve.PerformLayout()
        CType(Me.PicProcess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicAdvice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GBInput.ResumeLayout(False)
        Me.GBInput.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtEq As System.Windows.Forms.TextBox
    Friend WithEvents BtnStart As System.Windows.Forms.Button
    Friend WithEvents LblEq As System.Windows.Forms.Label
    Friend WithEvents BtnNext As System.Windows.Forms.Button
    Friend WithEvents BtnJudge As System.Windows.Forms.Button
    Friend WithEvents TxtMyAns As System.Windows.Forms.TextBox
    Friend WithEvents LblMyAns As System.Windows.Forms.Label
    Friend WithEvents LblProcess As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ファイルFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents もう一度AToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 閉じるCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ヘルプHToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 操作説明MToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents バージョン情報ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GBHowToSolve As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents PicProcess As System.Windows.Forms.PictureBox
    Friend WithEvents VSBProcess As System.Windows.Forms.VScrollBar
    Friend WithEvents LblAdvice As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents LblRemain As System.Windows.Forms.Label
    Friend WithEvents BtnThrough As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ソフトウェアキーボードKToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HSBProcess As System.Windows.Forms.HScrollBar
    Friend WithEvents LblCorner As System.Windows.Forms.Label
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents PicAdvice As System.Windows.Forms.PictureBox
    Friend WithEvents LblDmy As System.Windows.Forms.Label
    Friend WithEvents 問題シートPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GBInput As System.Windows.Forms.GroupBox
    Friend WithEvents LblInput As System.Windows.Forms.Label
    Friend WithEvents VSBAdvice As System.Windows.Forms.VScrollBar
    Friend WithEvents LblQNumber As System.Windows.Forms.Label
    Friend WithEvents BtnNextEquation As System.Windows.Forms.Button

End Class
