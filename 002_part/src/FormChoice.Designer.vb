<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormChoice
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormChoice))
        Me.LblPrompt = New System.Windows.Forms.Label()
        Me.RBFact = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.RBSolfm = New System.Windows.Forms.RadioButton()
        Me.RBSqrt = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LblOmakase = New System.Windows.Forms.Label()
        Me.LblOmaComment = New System.Windows.Forms.Label()
        Me.RBChallenge = New System.Windows.Forms.RadioButton()
        Me.LblChaComment = New System.Windows.Forms.Label()
        Me.BtnOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LblPrompt
        '
        Me.LblPrompt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblPrompt.ForeColor = System.Drawing.Color.DarkGreen
        Me.LblPrompt.Location = New System.Drawing.Point(12, 9)
        Me.LblPrompt.Name = "LblPrompt"
        Me.LblPrompt.Size = New System.Drawing.Size(341, 68)
        Me.LblPrompt.TabIndex = 20
        Me.LblPrompt.Text = "マウスを動かしてコースを選択してください。チャレンジコース、①平方根の考えを使った解き方②解の公式を使った解き方③因数分解による解き方 か" &
    "ら選択します。　　　　" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.LblPrompt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RBFact
        '
        Me.RBFact.AutoSize = True
        Me.RBFact.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RBFact.Location = New System.Drawing.Point(40, 301)
        Me.RBFact.Name = "RBFact"
        Me.RBFact.Size = New System.Drawing.Size(222, 24)
        Me.RBFact.TabIndex = 49
        Me.RBFact.TabStop = True
        Me.RBFact.Text = "③因数分解による解き方…１０問"
        Me.RBFact.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(56, 328)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(256, 18)
        Me.Label3.TabIndex = 48
        Me.Label3.Text = "x(x-1)=0 , (x-1)(x-2)=0 , x²-4x-21=0 など"
        '
        'RBSolfm
        '
        Me.RBSolfm.AutoSize = True
        Me.RBSolfm.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RBSolfm.Location = New System.Drawing.Point(40, 248)
        Me.RBSolfm.Name = "RBSolfm"
        Me.RBSolfm.Size = New System.Drawing.Size(235, 24)
        Me.RBSolfm.TabIndex = 43
        Me.RBSolfm.TabStop = True
        Me.RBSolfm.Text = "②解の公式を使った解き方…１０問"
        Me.RBSolfm.UseVisualStyleBackColor = True
        '
        'RBSqrt
        '
        Me.RBSqrt.AutoSize = True
        Me.RBSqrt.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RBSqrt.Location = New System.Drawing.Point(40, 195)
        Me.RBSqrt.Name = "RBSqrt"
        Me.RBSqrt.Size = New System.Drawing.Size(261, 24)
        Me.RBSqrt.TabIndex = 42
        Me.RBSqrt.TabStop = True
        Me.RBSqrt.Text = "①平方根の考えを使った解き方…１０問"
        Me.RBSqrt.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(56, 275)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(277, 18)
        Me.Label2.TabIndex = 41
        Me.Label2.Text = "3x²+5x+1=0 , x²-7x+1=0 , 2x²+5x-3=0 など"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(56, 222)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(225, 18)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "x²=9 , (x+1)²=4 , x²+8x+10=0 など"
        '
        'LblOmakase
        '
        Me.LblOmakase.AutoSize = True
        Me.LblOmakase.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblOmakase.Location = New System.Drawing.Point(8, 147)
        Me.LblOmakase.Name = "LblOmakase"
        Me.LblOmakase.Size = New System.Drawing.Size(122, 24)
        Me.LblOmakase.TabIndex = 39
        Me.LblOmakase.Text = "おまかせコース"
        '
        'LblOmaComment
        '
        Me.LblOmaComment.AutoSize = True
        Me.LblOmaComment.Location = New System.Drawing.Point(36, 171)
        Me.LblOmaComment.Name = "LblOmaComment"
        Me.LblOmaComment.Size = New System.Drawing.Size(236, 18)
        Me.LblOmaComment.TabIndex = 38
        Me.LblOmaComment.Text = "このアプリが作成した２次方程式を解く。"
        '
        'RBChallenge
        '
        Me.RBChallenge.AutoSize = True
        Me.RBChallenge.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RBChallenge.Location = New System.Drawing.Point(12, 80)
        Me.RBChallenge.Name = "RBChallenge"
        Me.RBChallenge.Size = New System.Drawing.Size(156, 28)
        Me.RBChallenge.TabIndex = 37
        Me.RBChallenge.TabStop = True
        Me.RBChallenge.Text = "チャレンジコース"
        Me.RBChallenge.UseVisualStyleBackColor = True
        '
        'LblChaComment
        '
        Me.LblChaComment.AutoSize = True
        Me.LblChaComment.Location = New System.Drawing.Point(36, 111)
        Me.LblChaComment.Name = "LblChaComment"
        Me.LblChaComment.Size = New System.Drawing.Size(260, 36)
        Me.LblChaComment.TabIndex = 36
        Me.LblChaComment.Text = "教科書や問題集などに出ている問題を入力して" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "２次方程式を解く。"
        '
        'BtnOK
        '
        Me.BtnOK.Location = New System.Drawing.Point(277, 352)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(75, 28)
        Me.BtnOK.TabIndex = 50
        Me.BtnOK.Text = "OK"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'FormChoice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(364, 401)
        Me.Controls.Add(Me.BtnOK)
        Me.Controls.Add(Me.RBFact)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.RBSolfm)
        Me.Controls.Add(Me.RBSqrt)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LblOmakase)
        Me.Controls.Add(Me.LblOmaComment)
        Me.Controls.Add(Me.RBChallenge)
        Me.Controls.Add(Me.LblChaComment)
        Me.Controls.Add(Me.LblPrompt)
        Me.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormChoice"
        Me.Text = "FormChoice"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LblPrompt As Label
    Friend WithEvents RBFact As RadioButton
    Friend WithEvents Label3 As Label
    Friend WithEvents RBSolfm As RadioButton
    Friend WithEvents RBSqrt As RadioButton
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents LblOmakase As Label
    Friend WithEvents LblOmaComment As Label
    Friend WithEvents RBChallenge As RadioButton
    Friend WithEvents LblChaComment As Label
    Friend WithEvents BtnOK As Button
End Class
