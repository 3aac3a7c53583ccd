<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TestForm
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.BtnUmaca = New System.Windows.Forms.Button()
        Me.BtnSmappy = New System.Windows.Forms.Button()
        Me.BtnUmacaZandaka = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'BtnUmaca
        '
        Me.BtnUmaca.Location = New System.Drawing.Point(55, 169)
        Me.BtnUmaca.Name = "BtnUmaca"
        Me.BtnUmaca.Size = New System.Drawing.Size(130, 106)
        Me.BtnUmaca.TabIndex = 0
        Me.BtnUmaca.Text = "UMACA"
        Me.BtnUmaca.UseVisualStyleBackColor = True
        '
        'BtnSmappy
        '
        Me.BtnSmappy.Location = New System.Drawing.Point(258, 169)
        Me.BtnSmappy.Name = "BtnSmappy"
        Me.BtnSmappy.Size = New System.Drawing.Size(130, 106)
        Me.BtnSmappy.TabIndex = 1
        Me.BtnSmappy.Text = "SMAPPY"
        Me.BtnSmappy.UseVisualStyleBackColor = True
        '
        'BtnUmacaZandaka
        '
        Me.BtnUmacaZandaka.Location = New System.Drawing.Point(55, 304)
        Me.BtnUmacaZandaka.Name = "BtnUmacaZandaka"
        Me.BtnUmacaZandaka.Size = New System.Drawing.Size(130, 106)
        Me.BtnUmacaZandaka.TabIndex = 2
        Me.BtnUmacaZandaka.Text = "UMACA残高"
        Me.BtnUmacaZandaka.UseVisualStyleBackColor = True
        '
        'TestForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.BtnUmacaZandaka)
        Me.Controls.Add(Me.BtnSmappy)
        Me.Controls.Add(Me.BtnUmaca)
        Me.Name = "TestForm"
        Me.Text = "TestForm"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BtnUmaca As Button
    Friend WithEvents BtnSmappy As Button
    Friend WithEvents BtnUmacaZandaka As Button
End Class
