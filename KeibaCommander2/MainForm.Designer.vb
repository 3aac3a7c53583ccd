<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If components IsNot Nothing Then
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(MainForm))
        Timer1 = New Timer(components)
        BtnClose = New Button()
        BtnDate = New Button()
        Timer2 = New Timer(components)
        LblMsg = New Label()
        ToolStrip1 = New ToolStrip()
        ToolStripLabelTime = New ToolStripLabel()
        ToolStripSeparator8 = New ToolStripSeparator()
        ToolStripButtonJVLink = New ToolStripButton()
        ToolStripSeparator2 = New ToolStripSeparator()
        ToolStripButtonLoginSet = New ToolStripButton()
        ToolStripSeparator3 = New ToolStripSeparator()
        ToolStripButtonWebLogin = New ToolStripButton()
        ToolStripSeparator4 = New ToolStripSeparator()
        ToolStripButtonNyukin = New ToolStripButton()
        ToolStripSeparator5 = New ToolStripSeparator()
        ToolStripButtonSeisan = New ToolStripButton()
        ToolStripSeparator6 = New ToolStripSeparator()
        ToolStripButtonZandaka = New ToolStripButton()
        ToolStripSeparator7 = New ToolStripSeparator()
        ToolStripButtonJRA = New ToolStripButton()
        ToolStripSeparator1 = New ToolStripSeparator()
        ToolStripButtonDataBaseMaintenance = New ToolStripButton()
        ToolStripSeparator9 = New ToolStripSeparator()
        ToolStripButtonDBUpdate = New ToolStripButton()
        ToolStripButtonEnvSet = New ToolStripButton()
        tvwKaijyo = New TreeView()
        ImageList1 = New ImageList(components)
        BtnSaishin = New Button()
        PictureBox1 = New PictureBox()
        C1FlexGridProgram = New C1.Win.C1FlexGrid.C1FlexGrid()
        ToolStripSeparator10 = New ToolStripSeparator()
        ToolStrip1.SuspendLayout()
        CType(PictureBox1, ComponentModel.ISupportInitialize).BeginInit()
        CType(C1FlexGridProgram, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' Timer1
        ' 
        Timer1.Enabled = True
        Timer1.Interval = 1000
        ' 
        ' BtnClose
        ' 
        BtnClose.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BtnClose.BackColor = SystemColors.Control
        BtnClose.Cursor = Cursors.Default
        BtnClose.Font = New Font("游ゴシック", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        BtnClose.ForeColor = SystemColors.ControlText
        BtnClose.Location = New Point(1795, 939)
        BtnClose.Name = "BtnClose"
        BtnClose.RightToLeft = RightToLeft.No
        BtnClose.Size = New Size(80, 35)
        BtnClose.TabIndex = 0
        BtnClose.Text = "終了"
        BtnClose.UseVisualStyleBackColor = True
        ' 
        ' BtnDate
        ' 
        BtnDate.BackColor = SystemColors.Control
        BtnDate.Font = New Font("ＭＳ ゴシック", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(128))
        BtnDate.ForeColor = Color.Black
        BtnDate.Location = New Point(10, 45)
        BtnDate.Name = "BtnDate"
        BtnDate.Size = New Size(250, 35)
        BtnDate.TabIndex = 0
        BtnDate.Text = "YYYY年MM月DD日"
        BtnDate.UseVisualStyleBackColor = True
        ' 
        ' Timer2
        ' 
        Timer2.Interval = 1000
        ' 
        ' LblMsg
        ' 
        LblMsg.AutoSize = True
        LblMsg.Location = New Point(480, 29)
        LblMsg.Name = "LblMsg"
        LblMsg.Size = New Size(0, 18)
        LblMsg.TabIndex = 1981
        ' 
        ' ToolStrip1
        ' 
        ToolStrip1.BackColor = SystemColors.Control
        ToolStrip1.Font = New Font("ＭＳ ゴシック", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        ToolStrip1.GripStyle = ToolStripGripStyle.Hidden
        ToolStrip1.Items.AddRange(New ToolStripItem() {ToolStripLabelTime, ToolStripSeparator8, ToolStripButtonDataBaseMaintenance, ToolStripSeparator2, ToolStripButtonJVLink, ToolStripSeparator9, ToolStripButtonEnvSet, ToolStripSeparator1, ToolStripButtonLoginSet, ToolStripSeparator3, ToolStripButtonWebLogin, ToolStripSeparator4, ToolStripButtonNyukin, ToolStripSeparator5, ToolStripButtonSeisan, ToolStripSeparator6, ToolStripButtonZandaka, ToolStripSeparator7, ToolStripButtonJRA, ToolStripSeparator10, ToolStripButtonDBUpdate})
        ToolStrip1.Location = New Point(0, 0)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.Padding = New Padding(0)
        ToolStrip1.RenderMode = ToolStripRenderMode.System
        ToolStrip1.Size = New Size(1887, 33)
        ToolStrip1.TabIndex = 0
        ' 
        ' ToolStripLabelTime
        ' 
        ToolStripLabelTime.AutoSize = False
        ToolStripLabelTime.BackColor = Color.Black
        ToolStripLabelTime.DisplayStyle = ToolStripItemDisplayStyle.Text
        ToolStripLabelTime.Font = New Font("ＭＳ ゴシック", 14.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(128))
        ToolStripLabelTime.ForeColor = Color.Lime
        ToolStripLabelTime.Margin = New Padding(0, 1, 0, 0)
        ToolStripLabelTime.Name = "ToolStripLabelTime"
        ToolStripLabelTime.Size = New Size(110, 30)
        ' 
        ' ToolStripSeparator8
        ' 
        ToolStripSeparator8.Name = "ToolStripSeparator8"
        ToolStripSeparator8.Size = New Size(6, 33)
        ' 
        ' ToolStripButtonJVLink
        ' 
        ToolStripButtonJVLink.Image = CType(resources.GetObject("ToolStripButtonJVLink.Image"), Image)
        ToolStripButtonJVLink.ImageTransparentColor = Color.Magenta
        ToolStripButtonJVLink.Name = "ToolStripButtonJVLink"
        ToolStripButtonJVLink.Padding = New Padding(5)
        ToolStripButtonJVLink.Size = New Size(114, 30)
        ToolStripButtonJVLink.Text = "JV-Link設定"
        ' 
        ' ToolStripSeparator2
        ' 
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New Size(6, 33)
        ' 
        ' ToolStripButtonLoginSet
        ' 
        ToolStripButtonLoginSet.Image = CType(resources.GetObject("ToolStripButtonLoginSet.Image"), Image)
        ToolStripButtonLoginSet.ImageTransparentColor = Color.Magenta
        ToolStripButtonLoginSet.Name = "ToolStripButtonLoginSet"
        ToolStripButtonLoginSet.Padding = New Padding(5)
        ToolStripButtonLoginSet.Size = New Size(121, 30)
        ToolStripButtonLoginSet.Text = "IPAT情報設定"
        ' 
        ' ToolStripSeparator3
        ' 
        ToolStripSeparator3.Name = "ToolStripSeparator3"
        ToolStripSeparator3.Size = New Size(6, 33)
        ' 
        ' ToolStripButtonWebLogin
        ' 
        ToolStripButtonWebLogin.Image = CType(resources.GetObject("ToolStripButtonWebLogin.Image"), Image)
        ToolStripButtonWebLogin.ImageTransparentColor = Color.Magenta
        ToolStripButtonWebLogin.Name = "ToolStripButtonWebLogin"
        ToolStripButtonWebLogin.Padding = New Padding(5)
        ToolStripButtonWebLogin.Size = New Size(121, 30)
        ToolStripButtonWebLogin.Text = "IPATログイン"
        ' 
        ' ToolStripSeparator4
        ' 
        ToolStripSeparator4.Name = "ToolStripSeparator4"
        ToolStripSeparator4.Size = New Size(6, 33)
        ' 
        ' ToolStripButtonNyukin
        ' 
        ToolStripButtonNyukin.Image = CType(resources.GetObject("ToolStripButtonNyukin.Image"), Image)
        ToolStripButtonNyukin.ImageTransparentColor = Color.Magenta
        ToolStripButtonNyukin.Name = "ToolStripButtonNyukin"
        ToolStripButtonNyukin.Padding = New Padding(5)
        ToolStripButtonNyukin.Size = New Size(93, 30)
        ToolStripButtonNyukin.Text = "入金指示"
        ' 
        ' ToolStripSeparator5
        ' 
        ToolStripSeparator5.Name = "ToolStripSeparator5"
        ToolStripSeparator5.Size = New Size(6, 33)
        ' 
        ' ToolStripButtonSeisan
        ' 
        ToolStripButtonSeisan.Image = CType(resources.GetObject("ToolStripButtonSeisan.Image"), Image)
        ToolStripButtonSeisan.ImageTransparentColor = Color.Magenta
        ToolStripButtonSeisan.Name = "ToolStripButtonSeisan"
        ToolStripButtonSeisan.Padding = New Padding(5)
        ToolStripButtonSeisan.Size = New Size(93, 30)
        ToolStripButtonSeisan.Text = "出金指示"
        ' 
        ' ToolStripSeparator6
        ' 
        ToolStripSeparator6.Name = "ToolStripSeparator6"
        ToolStripSeparator6.Size = New Size(6, 33)
        ' 
        ' ToolStripButtonZandaka
        ' 
        ToolStripButtonZandaka.Image = CType(resources.GetObject("ToolStripButtonZandaka.Image"), Image)
        ToolStripButtonZandaka.ImageTransparentColor = Color.Magenta
        ToolStripButtonZandaka.Name = "ToolStripButtonZandaka"
        ToolStripButtonZandaka.Padding = New Padding(5)
        ToolStripButtonZandaka.Size = New Size(93, 30)
        ToolStripButtonZandaka.Text = "残高照会"
        ' 
        ' ToolStripSeparator7
        ' 
        ToolStripSeparator7.Name = "ToolStripSeparator7"
        ToolStripSeparator7.Size = New Size(6, 33)
        ' 
        ' ToolStripButtonJRA
        ' 
        ToolStripButtonJRA.Image = CType(resources.GetObject("ToolStripButtonJRA.Image"), Image)
        ToolStripButtonJRA.ImageTransparentColor = Color.Magenta
        ToolStripButtonJRA.Name = "ToolStripButtonJRA"
        ToolStripButtonJRA.Padding = New Padding(5)
        ToolStripButtonJRA.Size = New Size(58, 30)
        ToolStripButtonJRA.Text = "JRA"
        ' 
        ' ToolStripSeparator1
        ' 
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New Size(6, 33)
        ' 
        ' ToolStripButtonDataBaseMaintenance
        ' 
        ToolStripButtonDataBaseMaintenance.Image = CType(resources.GetObject("ToolStripButtonDataBaseMaintenance.Image"), Image)
        ToolStripButtonDataBaseMaintenance.ImageTransparentColor = Color.Magenta
        ToolStripButtonDataBaseMaintenance.Name = "ToolStripButtonDataBaseMaintenance"
        ToolStripButtonDataBaseMaintenance.Padding = New Padding(5)
        ToolStripButtonDataBaseMaintenance.Size = New Size(121, 30)
        ToolStripButtonDataBaseMaintenance.Text = "データベース"
        ' 
        ' ToolStripSeparator9
        ' 
        ToolStripSeparator9.Name = "ToolStripSeparator9"
        ToolStripSeparator9.Size = New Size(6, 33)
        ' 
        ' ToolStripButtonDBUpdate
        ' 
        ToolStripButtonDBUpdate.DisplayStyle = ToolStripItemDisplayStyle.Text
        ToolStripButtonDBUpdate.Image = CType(resources.GetObject("ToolStripButtonDBUpdate.Image"), Image)
        ToolStripButtonDBUpdate.ImageTransparentColor = Color.Magenta
        ToolStripButtonDBUpdate.Name = "ToolStripButtonDBUpdate"
        ToolStripButtonDBUpdate.Size = New Size(165, 30)
        ToolStripButtonDBUpdate.Text = "過去データセットアップ"
        ' 
        ' ToolStripButtonEnvSet
        ' 
        ToolStripButtonEnvSet.Image = CType(resources.GetObject("ToolStripButtonEnvSet.Image"), Image)
        ToolStripButtonEnvSet.ImageTransparentColor = Color.Magenta
        ToolStripButtonEnvSet.Name = "ToolStripButtonEnvSet"
        ToolStripButtonEnvSet.Padding = New Padding(5)
        ToolStripButtonEnvSet.Size = New Size(93, 30)
        ToolStripButtonEnvSet.Text = "環境設定"
        ' 
        ' tvwKaijyo
        ' 
        tvwKaijyo.Font = New Font("ＭＳ ゴシック", 11.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(128))
        tvwKaijyo.Indent = 20
        tvwKaijyo.ItemHeight = 20
        tvwKaijyo.Location = New Point(10, 87)
        tvwKaijyo.Margin = New Padding(10, 3, 3, 3)
        tvwKaijyo.Name = "tvwKaijyo"
        tvwKaijyo.ShowRootLines = False
        tvwKaijyo.Size = New Size(250, 171)
        tvwKaijyo.TabIndex = 0
        ' 
        ' ImageList1
        ' 
        ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), ImageListStreamer)
        ImageList1.TransparentColor = Color.FromArgb(CByte(192), CByte(192), CByte(192))
        ImageList1.Images.SetKeyName(0, "a.png")
        ImageList1.Images.SetKeyName(1, "b.png")
        ' 
        ' BtnSaishin
        ' 
        BtnSaishin.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BtnSaishin.BackColor = SystemColors.Control
        BtnSaishin.Cursor = Cursors.Default
        BtnSaishin.Font = New Font("游ゴシック", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        BtnSaishin.ForeColor = SystemColors.ControlText
        BtnSaishin.Location = New Point(1664, 939)
        BtnSaishin.Name = "BtnSaishin"
        BtnSaishin.RightToLeft = RightToLeft.No
        BtnSaishin.Size = New Size(125, 35)
        BtnSaishin.TabIndex = 0
        BtnSaishin.Text = "速報データ取得"
        BtnSaishin.UseVisualStyleBackColor = True
        ' 
        ' PictureBox1
        ' 
        PictureBox1.BackColor = Color.Transparent
        PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), Image)
        PictureBox1.Location = New Point(66, 290)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New Size(131, 128)
        PictureBox1.TabIndex = 2422
        PictureBox1.TabStop = False
        ' 
        ' C1FlexGridProgram
        ' 
        C1FlexGridProgram.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        C1FlexGridProgram.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        C1FlexGridProgram.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        C1FlexGridProgram.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        C1FlexGridProgram.BackColor = SystemColors.Control
        C1FlexGridProgram.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        C1FlexGridProgram.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        C1FlexGridProgram.Font = New Font("游ゴシック", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(128))
        C1FlexGridProgram.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        C1FlexGridProgram.Location = New Point(266, 41)
        C1FlexGridProgram.Name = "C1FlexGridProgram"
        C1FlexGridProgram.Size = New Size(1609, 892)
        C1FlexGridProgram.StyleInfo = resources.GetString("C1FlexGridProgram.StyleInfo")
        C1FlexGridProgram.TabIndex = 2423
        C1FlexGridProgram.Tree.LineColor = Color.Lime
        ' 
        ' ToolStripSeparator10
        ' 
        ToolStripSeparator10.Name = "ToolStripSeparator10"
        ToolStripSeparator10.Size = New Size(6, 33)
        ' 
        ' MainForm
        ' 
        AutoScaleMode = AutoScaleMode.None
        AutoValidate = AutoValidate.EnablePreventFocusChange
        BackColor = SystemColors.Control
        BackgroundImageLayout = ImageLayout.None
        ClientSize = New Size(1887, 986)
        Controls.Add(C1FlexGridProgram)
        Controls.Add(PictureBox1)
        Controls.Add(BtnSaishin)
        Controls.Add(BtnClose)
        Controls.Add(tvwKaijyo)
        Controls.Add(ToolStrip1)
        Controls.Add(LblMsg)
        Controls.Add(BtnDate)
        Cursor = Cursors.Default
        DoubleBuffered = True
        Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MinimumSize = New Size(1903, 1025)
        Name = "MainForm"
        RightToLeft = RightToLeft.No
        SizeGripStyle = SizeGripStyle.Hide
        StartPosition = FormStartPosition.CenterScreen
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        CType(PictureBox1, ComponentModel.ISupportInitialize).EndInit()
        CType(C1FlexGridProgram, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents BtnClose As Button
    Friend WithEvents Timer1 As Timer
    Friend WithEvents BtnDate As Button
    Friend WithEvents Timer2 As Timer
    Friend WithEvents LblMsg As Label
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents ToolStripButtonDataBaseMaintenance As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripButtonLoginSet As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripButtonWebLogin As ToolStripButton
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ToolStripButtonNyukin As ToolStripButton
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ToolStripButtonSeisan As ToolStripButton
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents ToolStripButtonZandaka As ToolStripButton
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents ToolStripButtonJVLink As ToolStripButton
    Friend WithEvents ToolStripLabelTime As ToolStripLabel
    Friend WithEvents tvwKaijyo As TreeView
    Public WithEvents ImageList1 As ImageList

    Friend WithEvents BtnSaishin As Button
    Friend WithEvents ToolStripButtonJRA As ToolStripButton
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents ToolStripButtonDBUpdate As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents PictureBox1 As PictureBox

    Friend WithEvents C1FlexGridProgram As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ToolStripButtonEnvSet As ToolStripButton
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
End Class
