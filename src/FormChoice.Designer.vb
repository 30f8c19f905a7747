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
        Me.GBxStage = New System.Windows.Forms.GroupBox()
        Me.RBStage10 = New System.Windows.Forms.RadioButton()
        Me.RBStage9 = New System.Windows.Forms.RadioButton()
        Me.RBStage8 = New System.Windows.Forms.RadioButton()
        Me.RBStage7 = New System.Windows.Forms.RadioButton()
        Me.RBStage6 = New System.Windows.Forms.RadioButton()
        Me.RBStage5 = New System.Windows.Forms.RadioButton()
        Me.RBStage4 = New System.Windows.Forms.RadioButton()
        Me.RBStage3 = New System.Windows.Forms.RadioButton()
        Me.RBStage2 = New System.Windows.Forms.RadioButton()
        Me.RBStage1 = New System.Windows.Forms.RadioButton()
        Me.GBxQCount = New System.Windows.Forms.GroupBox()
        Me.RBQCount10 = New System.Windows.Forms.RadioButton()
        Me.RBQCount5 = New System.Windows.Forms.RadioButton()
        Me.RBQCount3 = New System.Windows.Forms.RadioButton()
        Me.BtnOK = New System.Windows.Forms.Button()
        Me.GBxStage.SuspendLayout()
        Me.GBxQCount.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblPrompt
        '
        Me.LblPrompt.AutoSize = True
        Me.LblPrompt.Location = New System.Drawing.Point(12, 9)
        Me.LblPrompt.Name = "LblPrompt"
        Me.LblPrompt.Size = New System.Drawing.Size(430, 72)
        Me.LblPrompt.TabIndex = 0
        Me.LblPrompt.Text = "この数学アプリは、中１数学「１次式の計算」を学び、最終的に" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2(3x-1)-3(-5x+2)を計算で" &
    "きるようになることが目的です。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "目的を達成するためにステージが10個あります。順番にクリアしてください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ステージと問題数を選択し" &
    "、「OK」ボタンを押します。"
        '
        'GBxStage
        '
        Me.GBxStage.Controls.Add(Me.RBStage10)
        Me.GBxStage.Controls.Add(Me.RBStage9)
        Me.GBxStage.Controls.Add(Me.RBStage8)
        Me.GBxStage.Controls.Add(Me.RBStage7)
        Me.GBxStage.Controls.Add(Me.RBStage6)
        Me.GBxStage.Controls.Add(Me.RBStage5)
        Me.GBxStage.Controls.Add(Me.RBStage4)
        Me.GBxStage.Controls.Add(Me.RBStage3)
        Me.GBxStage.Controls.Add(Me.RBStage2)
        Me.GBxStage.Controls.Add(Me.RBStage1)
        Me.GBxStage.Location = New System.Drawing.Point(12, 96)
        Me.GBxStage.Name = "GBxStage"
        Me.GBxStage.Size = New System.Drawing.Size(427, 311)
        Me.GBxStage.TabIndex = 1
        Me.GBxStage.TabStop = False
        Me.GBxStage.Text = "ステージ"
        '
        'RBStage10
        '
        Me.RBStage10.AutoSize = True
        Me.RBStage10.Location = New System.Drawing.Point(22, 276)
        Me.RBStage10.Name = "RBStage10"
        Me.RBStage10.Size = New System.Drawing.Size(341, 22)
        Me.RBStage10.TabIndex = 9
        Me.RBStage10.TabStop = True
        Me.RBStage10.Text = "10　数と１次式の乗法どうしの加減　-2(3x+4)+3(-x+2)"
        Me.RBStage10.UseVisualStyleBackColor = True
        '
        'RBStage9
        '
        Me.RBStage9.AutoSize = True
        Me.RBStage9.Location = New System.Drawing.Point(22, 248)
        Me.RBStage9.Name = "RBStage9"
        Me.RBStage9.Size = New System.Drawing.Size(302, 22)
        Me.RBStage9.TabIndex = 8
        Me.RBStage9.TabStop = True
        Me.RBStage9.Text = " 9　分母が数の１次式と数の乗法　[2x+1]/3×(-6)"
        Me.RBStage9.UseVisualStyleBackColor = True
        '
        'RBStage8
        '
        Me.RBStage8.AutoSize = True
        Me.RBStage8.Location = New System.Drawing.Point(22, 220)
        Me.RBStage8.Name = "RBStage8"
        Me.RBStage8.Size = New System.Drawing.Size(237, 22)
        Me.RBStage8.TabIndex = 7
        Me.RBStage8.TabStop = True
        Me.RBStage8.Text = " 8　１次式と数の除法　(10x+5)÷(-5)"
        Me.RBStage8.UseVisualStyleBackColor = True
        '
        'RBStage7
        '
        Me.RBStage7.AutoSize = True
        Me.RBStage7.Location = New System.Drawing.Point(22, 192)
        Me.RBStage7.Name = "RBStage7"
        Me.RBStage7.Size = New System.Drawing.Size(210, 22)
        Me.RBStage7.TabIndex = 6
        Me.RBStage7.TabStop = True
        Me.RBStage7.Text = " 7　１次式と数の乗法　(5x-2)×3"
        Me.RBStage7.UseVisualStyleBackColor = True
        '
        'RBStage6
        '
        Me.RBStage6.AutoSize = True
        Me.RBStage6.Location = New System.Drawing.Point(22, 164)
        Me.RBStage6.Name = "RBStage6"
        Me.RBStage6.Size = New System.Drawing.Size(210, 22)
        Me.RBStage6.TabIndex = 5
        Me.RBStage6.TabStop = True
        Me.RBStage6.Text = " 6　数と１次式の乗法　-2(3x+1)"
        Me.RBStage6.UseVisualStyleBackColor = True
        '
        'RBStage5
        '
        Me.RBStage5.AutoSize = True
        Me.RBStage5.Location = New System.Drawing.Point(22, 136)
        Me.RBStage5.Name = "RBStage5"
        Me.RBStage5.Size = New System.Drawing.Size(251, 22)
        Me.RBStage5.TabIndex = 4
        Me.RBStage5.TabStop = True
        Me.RBStage5.Text = " 5　文字をふくむ項と数の除法　6x÷(-3)"
        Me.RBStage5.UseVisualStyleBackColor = True
        '
        'RBStage4
        '
        Me.RBStage4.AutoSize = True
        Me.RBStage4.Location = New System.Drawing.Point(22, 108)
        Me.RBStage4.Name = "RBStage4"
        Me.RBStage4.Size = New System.Drawing.Size(241, 22)
        Me.RBStage4.TabIndex = 3
        Me.RBStage4.TabStop = True
        Me.RBStage4.Text = " 4　文字をふくむ項と数の乗法　-3x×5"
        Me.RBStage4.UseVisualStyleBackColor = True
        '
        'RBStage3
        '
        Me.RBStage3.AutoSize = True
        Me.RBStage3.Location = New System.Drawing.Point(22, 80)
        Me.RBStage3.Name = "RBStage3"
        Me.RBStage3.Size = New System.Drawing.Size(213, 22)
        Me.RBStage3.TabIndex = 2
        Me.RBStage3.TabStop = True
        Me.RBStage3.Text = " 3　１次式の加減　(-x+3)-(2x-5)"
        Me.RBStage3.UseVisualStyleBackColor = True
        '
        'RBStage2
        '
        Me.RBStage2.AutoSize = True
        Me.RBStage2.Location = New System.Drawing.Point(22, 52)
        Me.RBStage2.Name = "RBStage2"
        Me.RBStage2.Size = New System.Drawing.Size(296, 22)
        Me.RBStage2.TabIndex = 1
        Me.RBStage2.TabStop = True
        Me.RBStage2.Text = " 2　文字をふくむ項と数の項の加減　2x+1+3x-4"
        Me.RBStage2.UseVisualStyleBackColor = True
        '
        'RBStage1
        '
        Me.RBStage1.AutoSize = True
        Me.RBStage1.Location = New System.Drawing.Point(22, 24)
        Me.RBStage1.Name = "RBStage1"
        Me.RBStage1.Size = New System.Drawing.Size(219, 22)
        Me.RBStage1.TabIndex = 0
        Me.RBStage1.TabStop = True
        Me.RBStage1.Text = " 1　文字をふくむ項の加減　2x+3x"
        Me.RBStage1.UseVisualStyleBackColor = True
        '
        'GBxQCount
        '
        Me.GBxQCount.Controls.Add(Me.RBQCount10)
        Me.GBxQCount.Controls.Add(Me.RBQCount5)
        Me.GBxQCount.Controls.Add(Me.RBQCount3)
        Me.GBxQCount.Location = New System.Drawing.Point(15, 421)
        Me.GBxQCount.Name = "GBxQCount"
        Me.GBxQCount.Size = New System.Drawing.Size(269, 54)
        Me.GBxQCount.TabIndex = 2
        Me.GBxQCount.TabStop = False
        Me.GBxQCount.Text = "問題数"
        '
        'RBQCount10
        '
        Me.RBQCount10.AutoSize = True
        Me.RBQCount10.Location = New System.Drawing.Point(176, 20)
        Me.RBQCount10.Name = "RBQCount10"
        Me.RBQCount10.Size = New System.Drawing.Size(52, 22)
        Me.RBQCount10.TabIndex = 2
        Me.RBQCount10.TabStop = True
        Me.RBQCount10.Text = "10問"
        Me.RBQCount10.UseVisualStyleBackColor = True
        '
        'RBQCount5
        '
        Me.RBQCount5.AutoSize = True
        Me.RBQCount5.Location = New System.Drawing.Point(96, 20)
        Me.RBQCount5.Name = "RBQCount5"
        Me.RBQCount5.Size = New System.Drawing.Size(45, 22)
        Me.RBQCount5.TabIndex = 1
        Me.RBQCount5.TabStop = True
        Me.RBQCount5.Text = "5問"
        Me.RBQCount5.UseVisualStyleBackColor = True
        '
        'RBQCount3
        '
        Me.RBQCount3.AutoSize = True
        Me.RBQCount3.Location = New System.Drawing.Point(22, 20)
        Me.RBQCount3.Name = "RBQCount3"
        Me.RBQCount3.Size = New System.Drawing.Size(45, 22)
        Me.RBQCount3.TabIndex = 0
        Me.RBQCount3.TabStop = True
        Me.RBQCount3.Text = "3問"
        Me.RBQCount3.UseVisualStyleBackColor = True
        '
        'BtnOK
        '
        Me.BtnOK.Location = New System.Drawing.Point(367, 445)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(75, 30)
        Me.BtnOK.TabIndex = 3
        Me.BtnOK.Text = "OK"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'FormChoice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(454, 487)
        Me.Controls.Add(Me.BtnOK)
        Me.Controls.Add(Me.GBxQCount)
        Me.Controls.Add(Me.GBxStage)
        Me.Controls.Add(Me.LblPrompt)
        Me.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FormChoice"
        Me.Text = "１次式の計算指南"
        Me.GBxStage.ResumeLayout(False)
        Me.GBxStage.PerformLayout()
        Me.GBxQCount.ResumeLayout(False)
        Me.GBxQCount.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblPrompt As Label
    Friend WithEvents GBxStage As GroupBox
    Friend WithEvents RBStage10 As RadioButton
    Friend WithEvents RBStage9 As RadioButton
    Friend WithEvents RBStage8 As RadioButton
    Friend WithEvents RBStage7 As RadioButton
    Friend WithEvents RBStage6 As RadioButton
    Friend WithEvents RBStage5 As RadioButton
    Friend WithEvents RBStage4 As RadioButton
    Friend WithEvents RBStage3 As RadioButton
    Friend WithEvents RBStage2 As RadioButton
    Friend WithEvents RBStage1 As RadioButton
    Friend WithEvents GBxQCount As GroupBox
    Friend WithEvents RBQCount10 As RadioButton
    Friend WithEvents RBQCount5 As RadioButton
    Friend WithEvents RBQCount3 As RadioButton
    Friend WithEvents BtnOK As Button
End Class
