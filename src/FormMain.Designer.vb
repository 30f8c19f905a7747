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
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.TSMIファイル = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMIステージ選択 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI閉じる = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI問題一覧 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMIツール = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMIソフトウェアキーボード = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI成績 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI今までの成績 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI成績のクリア = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMIヘルプ = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI操作説明 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMIバージョン情報 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BtnStart = New System.Windows.Forms.Button()
        Me.PicProcess = New System.Windows.Forms.PictureBox()
        Me.LblProcess = New System.Windows.Forms.Label()
        Me.LblAdvice = New System.Windows.Forms.Label()
        Me.PicAdvice = New System.Windows.Forms.PictureBox()
        Me.BtnNext = New System.Windows.Forms.Button()
        Me.LblAnswerColumn = New System.Windows.Forms.Label()
        Me.LblRemain = New System.Windows.Forms.Label()
        Me.BtnJudge = New System.Windows.Forms.Button()
        Me.BtnThrough = New System.Windows.Forms.Button()
        Me.VSBProcess = New System.Windows.Forms.VScrollBar()
        Me.VSBAdvice = New System.Windows.Forms.VScrollBar()
        Me.TxtMyAns = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.LblNowQuestionNumber = New System.Windows.Forms.Label()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.PicProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicAdvice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMIファイル, Me.TSMIツール, Me.TSMI成績, Me.TSMIヘルプ})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(690, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'TSMIファイル
        '
        Me.TSMIファイル.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMIステージ選択, Me.TSMI閉じる, Me.ToolStripMenuItem1, Me.TSMI問題一覧})
        Me.TSMIファイル.Name = "TSMIファイル"
        Me.TSMIファイル.Size = New System.Drawing.Size(67, 20)
        Me.TSMIファイル.Text = "ファイル(&F)"
        '
        'TSMIステージ選択
        '
        Me.TSMIステージ選択.Name = "TSMIステージ選択"
        Me.TSMIステージ選択.Size = New System.Drawing.Size(148, 22)
        Me.TSMIステージ選択.Text = "ステージ選択(&S)"
        '
        'TSMI閉じる
        '
        Me.TSMI閉じる.Name = "TSMI閉じる"
        Me.TSMI閉じる.Size = New System.Drawing.Size(148, 22)
        Me.TSMI閉じる.Text = "閉じる(&C)"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(145, 6)
        '
        'TSMI問題一覧
        '
        Me.TSMI問題一覧.Name = "TSMI問題一覧"
        Me.TSMI問題一覧.Size = New System.Drawing.Size(148, 22)
        Me.TSMI問題一覧.Text = "問題一覧(&L)"
        '
        'TSMIツール
        '
        Me.TSMIツール.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMIソフトウェアキーボード})
        Me.TSMIツール.Name = "TSMIツール"
        Me.TSMIツール.Size = New System.Drawing.Size(60, 20)
        Me.TSMIツール.Text = "ツール(&T)"
        '
        'TSMIソフトウェアキーボード
        '
        Me.TSMIソフトウェアキーボード.Name = "TSMIソフトウェアキーボード"
        Me.TSMIソフトウェアキーボード.Size = New System.Drawing.Size(182, 22)
        Me.TSMIソフトウェアキーボード.Text = "ソフトウェアキーボード(&K)"
        '
        'TSMI成績
        '
        Me.TSMI成績.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI今までの成績, Me.TSMI成績のクリア})
        Me.TSMI成績.Name = "TSMI成績"
        Me.TSMI成績.Size = New System.Drawing.Size(58, 20)
        Me.TSMI成績.Text = "成績(&R)"
        '
        'TSMI今までの成績
        '
        Me.TSMI今までの成績.Name = "TSMI今までの成績"
        Me.TSMI今までの成績.Size = New System.Drawing.Size(154, 22)
        Me.TSMI今までの成績.Text = "今までの成績(&R)"
        '
        'TSMI成績のクリア
        '
        Me.TSMI成績のクリア.Name = "TSMI成績のクリア"
        Me.TSMI成績のクリア.Size = New System.Drawing.Size(154, 22)
        Me.TSMI成績のクリア.Text = "成績のクリア(&C)"
        '
        'TSMIヘルプ
        '
        Me.TSMIヘルプ.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI操作説明, Me.TSMIバージョン情報})
        Me.TSMIヘルプ.Name = "TSMIヘルプ"
        Me.TSMIヘルプ.Size = New System.Drawing.Size(65, 20)
        Me.TSMIヘルプ.Text = "ヘルプ(&H)"
        '
        'TSMI操作説明
        '
        Me.TSMI操作説明.Name = "TSMI操作説明"
        Me.TSMI操作説明.Size = New System.Drawing.Size(158, 22)
        Me.TSMI操作説明.Text = "操作説明(&M)"
        '
        'TSMIバージョン情報
        '
        Me.TSMIバージョン情報.Name = "TSMIバージョン情報"
        Me.TSMIバージョン情報.Size = New System.Drawing.Size(158, 22)
        Me.TSMIバージョン情報.Text = "バージョン情報(&A)"
        '
        'BtnStart
        '
        Me.BtnStart.Location = New System.Drawing.Point(12, 40)
        Me.BtnStart.Name = "BtnStart"
        Me.BtnStart.Size = New System.Drawing.Size(75, 27)
        Me.BtnStart.TabIndex = 2
        Me.BtnStart.Text = "出　題"
        Me.BtnStart.UseVisualStyleBackColor = True
        '
        'PicProcess
        '
        Me.PicProcess.BackColor = System.Drawing.SystemColors.Window
        Me.PicProcess.Location = New System.Drawing.Point(12, 112)
        Me.PicProcess.Name = "PicProcess"
        Me.PicProcess.Size = New System.Drawing.Size(300, 310)
        Me.PicProcess.TabIndex = 3
        Me.PicProcess.TabStop = False
        '
        'LblProcess
        '
        Me.LblProcess.AutoSize = True
        Me.LblProcess.Location = New System.Drawing.Point(12, 91)
        Me.LblProcess.Name = "LblProcess"
        Me.LblProcess.Size = New System.Drawing.Size(56, 18)
        Me.LblProcess.TabIndex = 4
        Me.LblProcess.Text = "計算過程"
        '
        'LblAdvice
        '
        Me.LblAdvice.AutoSize = True
        Me.LblAdvice.Location = New System.Drawing.Point(325, 91)
        Me.LblAdvice.Name = "LblAdvice"
        Me.LblAdvice.Size = New System.Drawing.Size(68, 18)
        Me.LblAdvice.TabIndex = 5
        Me.LblAdvice.Text = "アドバイス"
        '
        'PicAdvice
        '
        Me.PicAdvice.BackColor = System.Drawing.SystemColors.Window
        Me.PicAdvice.Location = New System.Drawing.Point(323, 112)
        Me.PicAdvice.Name = "PicAdvice"
        Me.PicAdvice.Size = New System.Drawing.Size(300, 180)
        Me.PicAdvice.TabIndex = 6
        Me.PicAdvice.TabStop = False
        '
        'BtnNext
        '
        Me.BtnNext.Location = New System.Drawing.Point(323, 309)
        Me.BtnNext.Name = "BtnNext"
        Me.BtnNext.Size = New System.Drawing.Size(75, 27)
        Me.BtnNext.TabIndex = 7
        Me.BtnNext.Text = "次　へ"
        Me.BtnNext.UseVisualStyleBackColor = True
        '
        'LblAnswerColumn
        '
        Me.LblAnswerColumn.AutoSize = True
        Me.LblAnswerColumn.Location = New System.Drawing.Point(325, 350)
        Me.LblAnswerColumn.Name = "LblAnswerColumn"
        Me.LblAnswerColumn.Size = New System.Drawing.Size(44, 18)
        Me.LblAnswerColumn.TabIndex = 8
        Me.LblAnswerColumn.Text = "解答欄"
        '
        'LblRemain
        '
        Me.LblRemain.AutoSize = True
        Me.LblRemain.Location = New System.Drawing.Point(375, 351)
        Me.LblRemain.Name = "LblRemain"
        Me.LblRemain.Size = New System.Drawing.Size(69, 18)
        Me.LblRemain.TabIndex = 9
        Me.LblRemain.Text = "LblRemain"
        '
        'BtnJudge
        '
        Me.BtnJudge.Location = New System.Drawing.Point(323, 403)
        Me.BtnJudge.Name = "BtnJudge"
        Me.BtnJudge.Size = New System.Drawing.Size(75, 27)
        Me.BtnJudge.TabIndex = 10
        Me.BtnJudge.Text = "解　答"
        Me.BtnJudge.UseVisualStyleBackColor = True
        '
        'BtnThrough
        '
        Me.BtnThrough.Location = New System.Drawing.Point(446, 429)
        Me.BtnThrough.Name = "BtnThrough"
        Me.BtnThrough.Size = New System.Drawing.Size(75, 27)
        Me.BtnThrough.TabIndex = 11
        Me.BtnThrough.Text = "スルー"
        Me.BtnThrough.UseVisualStyleBackColor = True
        '
        'VSBProcess
        '
        Me.VSBProcess.Location = New System.Drawing.Point(263, 131)
        Me.VSBProcess.Name = "VSBProcess"
        Me.VSBProcess.Size = New System.Drawing.Size(20, 257)
        Me.VSBProcess.TabIndex = 12
        '
        'VSBAdvice
        '
        Me.VSBAdvice.Location = New System.Drawing.Point(589, 131)
        Me.VSBAdvice.Name = "VSBAdvice"
        Me.VSBAdvice.Size = New System.Drawing.Size(20, 80)
        Me.VSBAdvice.TabIndex = 13
        '
        'TxtMyAns
        '
        Me.TxtMyAns.Location = New System.Drawing.Point(323, 371)
        Me.TxtMyAns.Name = "TxtMyAns"
        Me.TxtMyAns.Size = New System.Drawing.Size(300, 25)
        Me.TxtMyAns.TabIndex = 14
        '
        'LblNowQuestionNumber
        '
        Me.LblNowQuestionNumber.AutoSize = True
        Me.LblNowQuestionNumber.Location = New System.Drawing.Point(243, 91)
        Me.LblNowQuestionNumber.Name = "LblNowQuestionNumber"
        Me.LblNowQuestionNumber.Size = New System.Drawing.Size(69, 18)
        Me.LblNowQuestionNumber.TabIndex = 15
        Me.LblNowQuestionNumber.Text = "LblNowQN"
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(690, 490)
        Me.Controls.Add(Me.LblNowQuestionNumber)
        Me.Controls.Add(Me.TxtMyAns)
        Me.Controls.Add(Me.VSBAdvice)
        Me.Controls.Add(Me.VSBProcess)
        Me.Controls.Add(Me.BtnThrough)
        Me.Controls.Add(Me.BtnJudge)
        Me.Controls.Add(Me.LblRemain)
        Me.Controls.Add(Me.LblAnswerColumn)
        Me.Controls.Add(Me.BtnNext)
        Me.Controls.Add(Me.PicAdvice)
        Me.Controls.Add(Me.LblAdvice)
        Me.Controls.Add(Me.LblProcess)
        Me.Controls.Add(Me.PicProcess)
        Me.Controls.Add(Me.BtnStart)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FormMain"
        Me.Text = "１次式の計算指南"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.PicProcess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicAdvice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents TSMIファイル As ToolStripMenuItem
    Friend WithEvents TSMIステージ選択 As ToolStripMenuItem
    Friend WithEvents TSMI閉じる As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents TSMI問題一覧 As ToolStripMenuItem
    Friend WithEvents TSMIツール As ToolStripMenuItem
    Friend WithEvents TSMIソフトウェアキーボード As ToolStripMenuItem
    Friend WithEvents TSMIヘルプ As ToolStripMenuItem
    Friend WithEvents TSMI操作説明 As ToolStripMenuItem
    Friend WithEvents TSMIバージョン情報 As ToolStripMenuItem
    Friend WithEvents BtnStart As Button
    Friend WithEvents PicProcess As PictureBox
    Friend WithEvents LblProcess As Label
    Friend WithEvents LblAdvice As Label
    Friend WithEvents PicAdvice As PictureBox
    Friend WithEvents BtnNext As Button
    Friend WithEvents LblAnswerColumn As Label
    Friend WithEvents LblRemain As Label
    Friend WithEvents BtnJudge As Button
    Friend WithEvents BtnThrough As Button
    Friend WithEvents VSBProcess As VScrollBar
    Friend WithEvents VSBAdvice As VScrollBar
    Friend WithEvents TxtMyAns As TextBox
    Private WithEvents ToolTip1 As ToolTip
    Friend WithEvents LblNowQuestionNumber As Label
    Friend WithEvents TSMI成績 As ToolStripMenuItem
    Friend WithEvents TSMI今までの成績 As ToolStripMenuItem
    Friend WithEvents TSMI成績のクリア As ToolStripMenuItem
End Class
