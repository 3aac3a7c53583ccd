<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShushiForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        C1FlexGridShushiHyo = New C1.Win.C1FlexGrid.C1FlexGrid()
        BtnOK = New Button()
        BtnClose = New Button()
        BtnRecord = New Button()
        BtnClear = New Button()
        C1FlexGridShushiHyoTotal = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(C1FlexGridShushiHyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(C1FlexGridShushiHyoTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        ' 
        ' C1FlexGridShushiHyo
        ' 
        C1FlexGridShushiHyo.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        C1FlexGridShushiHyo.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        C1FlexGridShushiHyo.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        C1FlexGridShushiHyo.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        C1FlexGridShushiHyo.BorderStyle = CType(3, C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum)
        C1FlexGridShushiHyo.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        C1FlexGridShushiHyo.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        C1FlexGridShushiHyo.Location = New Point(12, 12)
        C1FlexGridShushiHyo.Name = "C1FlexGridShushiHyo"
        C1FlexGridShushiHyo.ScrollBars = ScrollBars.Vertical
        C1FlexGridShushiHyo.Size = New Size(620, 561)
        C1FlexGridShushiHyo.TabIndex = 0
        ' 
        ' BtnOK
        ' 
        BtnOK.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BtnOK.Font = New Font("游ゴシック", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        BtnOK.Location = New Point(466, 669)
        BtnOK.Name = "BtnOK"
        BtnOK.Size = New Size(80, 30)
        BtnOK.TabIndex = 0
        BtnOK.Text = "OK"
        BtnOK.UseVisualStyleBackColor = True
        ' 
        ' BtnClose
        ' 
        BtnClose.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BtnClose.Font = New Font("游ゴシック", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        BtnClose.Location = New Point(552, 669)
        BtnClose.Name = "BtnClose"
        BtnClose.Size = New Size(80, 30)
        BtnClose.TabIndex = 0
        BtnClose.Text = "閉じる"
        BtnClose.UseVisualStyleBackColor = True
        ' 
        ' BtnRecord
        ' 
        BtnRecord.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BtnRecord.Font = New Font("游ゴシック", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        BtnRecord.Location = New Point(294, 669)
        BtnRecord.Name = "BtnRecord"
        BtnRecord.Size = New Size(80, 30)
        BtnRecord.TabIndex = 0
        BtnRecord.Text = "記録する"
        BtnRecord.UseVisualStyleBackColor = True
        ' 
        ' BtnClear
        ' 
        BtnClear.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BtnClear.Font = New Font("游ゴシック", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        BtnClear.Location = New Point(380, 669)
        BtnClear.Name = "BtnClear"
        BtnClear.Size = New Size(80, 30)
        BtnClear.TabIndex = 0
        BtnClear.Text = "クリアする"
        BtnClear.UseVisualStyleBackColor = True
        ' 
        ' C1FlexGridShushiHyoTotal
        ' 
        C1FlexGridShushiHyoTotal.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        C1FlexGridShushiHyoTotal.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        C1FlexGridShushiHyoTotal.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        C1FlexGridShushiHyoTotal.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        C1FlexGridShushiHyoTotal.BorderStyle = CType(4, C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum)
        C1FlexGridShushiHyoTotal.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        C1FlexGridShushiHyoTotal.Font = New Font("ＭＳ ゴシック", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        C1FlexGridShushiHyoTotal.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        C1FlexGridShushiHyoTotal.Location = New Point(12, 587)
        C1FlexGridShushiHyoTotal.Margin = New Padding(0)
        C1FlexGridShushiHyoTotal.Name = "C1FlexGridShushiHyoTotal"
        C1FlexGridShushiHyoTotal.ScrollBars = ScrollBars.None
        C1FlexGridShushiHyoTotal.Size = New Size(620, 79)
        C1FlexGridShushiHyoTotal.TabIndex = 0
        ' 
        ' ShushiForm
        ' 
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        BackColor = SystemColors.Control
        Me.BackgroundImageLayout = ImageLayout.None
        ClientSize = New Size(644, 711)
        Me.Controls.Add(C1FlexGridShushiHyoTotal)
        Me.Controls.Add(BtnRecord)
        Me.Controls.Add(BtnClear)
        Me.Controls.Add(BtnOK)
        Me.Controls.Add(BtnClose)
        Me.Controls.Add(C1FlexGridShushiHyo)
        Me.Cursor = Cursors.Default
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Location = New Point(3, 29)
        Me.Name = "ShushiForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Me.Text = "収支表"
        CType(C1FlexGridShushiHyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(C1FlexGridShushiHyoTotal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents C1FlexGridShushiHyo As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents BtnOK As Button
    Friend WithEvents BtnClose As Button
    Friend WithEvents BtnRecord As Button
    Friend WithEvents BtnClear As Button
    Friend WithEvents C1FlexGridShushiHyoTotal As C1.Win.C1FlexGrid.C1FlexGrid
End Class
