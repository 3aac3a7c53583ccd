<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KishuRirekiForm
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
        Me.C1FlexGridKishuInfo = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.C1FlexGridUmaRace1 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.C1FlexGridUmaRace2 = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.C1FlexGridKishuInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGridUmaRace1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGridUmaRace2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'C1FlexGridKishuInfo
        '
        Me.C1FlexGridKishuInfo.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.C1FlexGridKishuInfo.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.C1FlexGridKishuInfo.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridKishuInfo.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.C1FlexGridKishuInfo.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.C1FlexGridKishuInfo.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridKishuInfo.Location = New System.Drawing.Point(12, 16)
        Me.C1FlexGridKishuInfo.Name = "C1FlexGridKishuInfo"
        Me.C1FlexGridKishuInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.C1FlexGridKishuInfo.Size = New System.Drawing.Size(1340, 61)
        Me.C1FlexGridKishuInfo.TabIndex = 0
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
        Me.C1FlexGridUmaRace1.Location = New System.Drawing.Point(12, 92)
        Me.C1FlexGridUmaRace1.Name = "C1FlexGridUmaRace1"
        Me.C1FlexGridUmaRace1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.C1FlexGridUmaRace1.Size = New System.Drawing.Size(1340, 61)
        Me.C1FlexGridUmaRace1.TabIndex = 0
        '
        'BtnClose
        '
        Me.BtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnClose.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClose.Location = New System.Drawing.Point(1272, 814)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(80, 30)
        Me.BtnClose.TabIndex = 3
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
        Me.C1FlexGridUmaRace2.Location = New System.Drawing.Point(12, 191)
        Me.C1FlexGridUmaRace2.Name = "C1FlexGridUmaRace2"
        Me.C1FlexGridUmaRace2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.C1FlexGridUmaRace2.Size = New System.Drawing.Size(1340, 602)
        Me.C1FlexGridUmaRace2.TabIndex = 0
        '
        'KishuRirekiForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1364, 861)
        Me.Controls.Add(Me.C1FlexGridKishuInfo)
        Me.Controls.Add(Me.C1FlexGridUmaRace1)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.C1FlexGridUmaRace2)
        Me.MinimumSize = New System.Drawing.Size(1380, 900)
        Me.Name = "KishuRirekiForm"
        Me.Text = "ジョッキー戦歴"
        CType(Me.C1FlexGridKishuInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGridUmaRace1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGridUmaRace2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents C1FlexGridKishuInfo As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents C1FlexGridUmaRace1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents BtnClose As Button
    Friend WithEvents C1FlexGridUmaRace2 As C1.Win.C1FlexGrid.C1FlexGrid
End Class
