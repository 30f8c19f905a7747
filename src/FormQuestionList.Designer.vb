<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormQuestionList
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
        Me.PicQuestionList = New System.Windows.Forms.PictureBox()
        CType(Me.PicQuestionList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PicQuestionList
        '
        Me.PicQuestionList.BackColor = System.Drawing.SystemColors.Window
        Me.PicQuestionList.Location = New System.Drawing.Point(12, 13)
        Me.PicQuestionList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PicQuestionList.Name = "PicQuestionList"
        Me.PicQuestionList.Size = New System.Drawing.Size(303, 290)
        Me.PicQuestionList.TabIndex = 0
        Me.PicQuestionList.TabStop = False
        '
        'FormQuestionList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(390, 415)
        Me.Controls.Add(Me.PicQuestionList)
        Me.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FormQuestionList"
        Me.Text = "問題リスト"
        CType(Me.PicQuestionList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PicQuestionList As System.Windows.Forms.PictureBox
End Class
