<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UmaRirekiForm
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
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.C1FlexGridUmaRace2 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.C1FlexGridUmaRace1 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.C1FlexGridUmaInfo = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.C1FlexGridUmaRace2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGridUmaRace1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGridUmaInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnClose
        '
        Me.BtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnClose.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClose.Location = New System.Drawing.Point(1207, 819)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(80, 30)
        Me.BtnClose.TabIndex = 0
        Me.BtnClose.Text = "閉じる"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'C1FlexGridUmaRace2
        '
        Me.C1FlexGridUmaRace2.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.C1FlexGridUmaRace2.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.C1FlexGridUmaRace2.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridUmaRace2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.C1FlexGridUmaRace2.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.C1FlexGridUmaRace2.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.C1FlexGridUmaRace2.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridUmaRace2.Location = New System.Drawing.Point(12, 196)
        Me.C1FlexGridUmaRace2.Name = "C1FlexGridUmaRace2"
        Me.C1FlexGridUmaRace2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.C1FlexGridUmaRace2.Size = New System.Drawing.Size(1275, 602)
        Me.C1FlexGridUmaRace2.TabIndex = 0
        '
        'C1FlexGridUmaRace1
        '
        Me.C1FlexGridUmaRace1.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.C1FlexGridUmaRace1.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.C1FlexGridUmaRace1.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridUmaRace1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.C1FlexGridUmaRace1.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.C1FlexGridUmaRace1.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.C1FlexGridUmaRace1.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridUmaRace1.Location = New System.Drawing.Point(12, 97)
        Me.C1FlexGridUmaRace1.Name = "C1FlexGridUmaRace1"
        Me.C1FlexGridUmaRace1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.C1FlexGridUmaRace1.Size = New System.Drawing.Size(1275, 61)
        Me.C1FlexGridUmaRace1.TabIndex = 0
        '
        'C1FlexGridUmaInfo
        '
        Me.C1FlexGridUmaInfo.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.C1FlexGridUmaInfo.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.C1FlexGridUmaInfo.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridUmaInfo.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.C1FlexGridUmaInfo.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.C1FlexGridUmaInfo.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridUmaInfo.Location = New System.Drawing.Point(12, 21)
        Me.C1FlexGridUmaInfo.Name = "C1FlexGridUmaInfo"
        Me.C1FlexGridUmaInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.C1FlexGridUmaInfo.Size = New System.Drawing.Size(1275, 61)
        Me.C1FlexGridUmaInfo.TabIndex = 0
        '
        'UmaRirekiForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1299, 861)
        Me.Controls.Add(Me.C1FlexGridUmaInfo)
        Me.Controls.Add(Me.C1FlexGridUmaRace1)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.C1FlexGridUmaRace2)
        Me.MinimumSize = New System.Drawing.Size(1315, 900)
        Me.Name = "UmaRirekiForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "出走履歴"
        CType(Me.C1FlexGridUmaRace2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGridUmaRace1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGridUmaInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents C1FlexGridUmaRace2 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents C1FlexGridUmaRace1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents C1FlexGridUmaInfo As C1.Win.C1FlexGrid.C1FlexGrid
End Class
