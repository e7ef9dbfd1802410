<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHanLan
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
        Me.btnCmd1 = New System.Windows.Forms.Button()
        Me.btnCmd2 = New System.Windows.Forms.Button()
        Me.btnCmd3 = New System.Windows.Forms.Button()
        Me.btnCmd4 = New System.Windows.Forms.Button()
        Me.btnCmd5 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnCmd1
        '
        Me.btnCmd1.Location = New System.Drawing.Point(12, 110)
        Me.btnCmd1.Name = "btnCmd1"
        Me.btnCmd1.Size = New System.Drawing.Size(96, 23)
        Me.btnCmd1.TabIndex = 0
        Me.btnCmd1.Text = "Button1"
        Me.btnCmd1.UseVisualStyleBackColor = True
        '
        'btnCmd2
        '
        Me.btnCmd2.Location = New System.Drawing.Point(12, 139)
        Me.btnCmd2.Name = "btnCmd2"
        Me.btnCmd2.Size = New System.Drawing.Size(96, 23)
        Me.btnCmd2.TabIndex = 1
        Me.btnCmd2.Text = "Button1"
        Me.btnCmd2.UseVisualStyleBackColor = True
        '
        'btnCmd3
        '
        Me.btnCmd3.Location = New System.Drawing.Point(12, 168)
        Me.btnCmd3.Name = "btnCmd3"
        Me.btnCmd3.Size = New System.Drawing.Size(96, 23)
        Me.btnCmd3.TabIndex = 2
        Me.btnCmd3.Text = "Button1"
        Me.btnCmd3.UseVisualStyleBackColor = True
        '
        'btnCmd4
        '
        Me.btnCmd4.Location = New System.Drawing.Point(12, 197)
        Me.btnCmd4.Name = "btnCmd4"
        Me.btnCmd4.Size = New System.Drawing.Size(96, 23)
        Me.btnCmd4.TabIndex = 3
        Me.btnCmd4.Text = "Button1"
        Me.btnCmd4.UseVisualStyleBackColor = True
        '
        'btnCmd5
        '
        Me.btnCmd5.Location = New System.Drawing.Point(12, 226)
        Me.btnCmd5.Name = "btnCmd5"
        Me.btnCmd5.Size = New System.Drawing.Size(96, 23)
        Me.btnCmd5.TabIndex = 4
        Me.btnCmd5.Text = "Button1"
        Me.btnCmd5.UseVisualStyleBackColor = True
        '
        'frmHanLan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 262)
        Me.Controls.Add(Me.btnCmd5)
        Me.Controls.Add(Me.btnCmd4)
        Me.Controls.Add(Me.btnCmd3)
        Me.Controls.Add(Me.btnCmd2)
        Me.Controls.Add(Me.btnCmd1)
        Me.Name = "frmHanLan"
        Me.Text = "タイトル"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCmd1 As System.Windows.Forms.Button
    Friend WithEvents btnCmd2 As System.Windows.Forms.Button
    Friend WithEvents btnCmd3 As System.Windows.Forms.Button
    Friend WithEvents btnCmd4 As System.Windows.Forms.Button
    Friend WithEvents btnCmd5 As System.Windows.Forms.Button

End Class
