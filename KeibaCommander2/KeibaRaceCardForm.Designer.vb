Partial Class KeibaRaceCardForm
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    '変更するには、Windows フォーム デザイナーを使用してください。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KeibaRaceCardForm))
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.BtnKaimeAdd = New System.Windows.Forms.Button()
        Me.BtnShikinhaibun = New System.Windows.Forms.Button()
        Me.BtnTohyo = New System.Windows.Forms.Button()
        Me.BtnSaishin = New System.Windows.Forms.Button()
        Me.BtnAllOn = New System.Windows.Forms.Button()
        Me.BtnAllOff = New System.Windows.Forms.Button()
        Me.BtnKaimeTenso = New System.Windows.Forms.Button()
        Me.BtnShushi = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.C1FlexGridRaceCard1 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.C1FlexGridRaceInfo1 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.C1FlexGridSelectOddsKachishiki = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.C1FlexGridType1OddsHyo = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.C1FlexGridHaraimodoshi = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.C1FlexGridKaimeHyoTotal = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.C1FlexGridKaimeHyo = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.C1DockingTab1 = New C1.Win.C1Command.C1DockingTab()
        Me.C1DockingTabPage1 = New C1.Win.C1Command.C1DockingTabPage()
        Me.C1DockingTabPage2 = New C1.Win.C1Command.C1DockingTabPage()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BtnKaimeHyoClear = New System.Windows.Forms.Button()
        Me.LblTime = New System.Windows.Forms.Label()
        Me.BtnRaceSelect = New System.Windows.Forms.Button()
        Me.BtnBeforeRace = New System.Windows.Forms.Button()
        Me.BtnNextRace = New System.Windows.Forms.Button()
        Me.BtnOddsAdjustmentPercentage = New System.Windows.Forms.Button()
        Me.BtnZandaka = New System.Windows.Forms.Button()
        Me.BtnShukkin = New System.Windows.Forms.Button()
        Me.BtnNyukin = New System.Windows.Forms.Button()
        Me.BtnLoginSet = New System.Windows.Forms.Button()
        Me.BtnRadio1 = New System.Windows.Forms.Button()
        Me.BtnRadio2 = New System.Windows.Forms.Button()
        Me.BtnGreenChannel = New System.Windows.Forms.Button()
        Me.BtnJRA = New System.Windows.Forms.Button()
        Me.BtnIPATLogin = New System.Windows.Forms.Button()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.C1FlexGridRaceCard1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGridRaceInfo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGridSelectOddsKachishiki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGridType1OddsHyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGridHaraimodoshi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGridKaimeHyoTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGridKaimeHyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1DockingTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTab1.SuspendLayout()
        Me.C1DockingTabPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnClose
        '
        Me.BtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnClose.BackColor = System.Drawing.SystemColors.Control
        Me.BtnClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnClose.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnClose.Location = New System.Drawing.Point(1784, 944)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnClose.Size = New System.Drawing.Size(80, 30)
        Me.BtnClose.TabIndex = 0
        Me.BtnClose.Text = "閉じる"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'BtnKaimeAdd
        '
        Me.BtnKaimeAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnKaimeAdd.BackColor = System.Drawing.SystemColors.Control
        Me.BtnKaimeAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnKaimeAdd.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnKaimeAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnKaimeAdd.Location = New System.Drawing.Point(1445, 867)
        Me.BtnKaimeAdd.Name = "BtnKaimeAdd"
        Me.BtnKaimeAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnKaimeAdd.Size = New System.Drawing.Size(100, 30)
        Me.BtnKaimeAdd.TabIndex = 0
        Me.BtnKaimeAdd.Text = "買目追加"
        Me.BtnKaimeAdd.UseVisualStyleBackColor = True
        '
        'BtnShikinhaibun
        '
        Me.BtnShikinhaibun.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnShikinhaibun.BackColor = System.Drawing.SystemColors.Control
        Me.BtnShikinhaibun.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnShikinhaibun.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnShikinhaibun.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnShikinhaibun.Location = New System.Drawing.Point(1551, 867)
        Me.BtnShikinhaibun.Name = "BtnShikinhaibun"
        Me.BtnShikinhaibun.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnShikinhaibun.Size = New System.Drawing.Size(100, 30)
        Me.BtnShikinhaibun.TabIndex = 0
        Me.BtnShikinhaibun.Text = "購入金再計算"
        Me.BtnShikinhaibun.UseVisualStyleBackColor = True
        '
        'BtnTohyo
        '
        Me.BtnTohyo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnTohyo.BackColor = System.Drawing.SystemColors.Control
        Me.BtnTohyo.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnTohyo.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnTohyo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnTohyo.Location = New System.Drawing.Point(1657, 867)
        Me.BtnTohyo.Name = "BtnTohyo"
        Me.BtnTohyo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnTohyo.Size = New System.Drawing.Size(80, 30)
        Me.BtnTohyo.TabIndex = 0
        Me.BtnTohyo.Text = "馬券購入"
        Me.BtnTohyo.UseVisualStyleBackColor = True
        '
        'BtnSaishin
        '
        Me.BtnSaishin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSaishin.BackColor = System.Drawing.SystemColors.Control
        Me.BtnSaishin.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnSaishin.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnSaishin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnSaishin.Location = New System.Drawing.Point(1666, 944)
        Me.BtnSaishin.Name = "BtnSaishin"
        Me.BtnSaishin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnSaishin.Size = New System.Drawing.Size(110, 30)
        Me.BtnSaishin.TabIndex = 0
        Me.BtnSaishin.Text = "速報データ取得"
        Me.BtnSaishin.UseVisualStyleBackColor = True
        '
        'BtnAllOn
        '
        Me.BtnAllOn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnAllOn.BackColor = System.Drawing.SystemColors.Control
        Me.BtnAllOn.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnAllOn.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnAllOn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnAllOn.Location = New System.Drawing.Point(1043, 908)
        Me.BtnAllOn.Name = "BtnAllOn"
        Me.BtnAllOn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnAllOn.Size = New System.Drawing.Size(55, 30)
        Me.BtnAllOn.TabIndex = 0
        Me.BtnAllOn.Text = "全ON"
        Me.BtnAllOn.UseVisualStyleBackColor = True
        '
        'BtnAllOff
        '
        Me.BtnAllOff.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnAllOff.BackColor = System.Drawing.SystemColors.Control
        Me.BtnAllOff.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnAllOff.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnAllOff.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnAllOff.Location = New System.Drawing.Point(1109, 907)
        Me.BtnAllOff.Name = "BtnAllOff"
        Me.BtnAllOff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnAllOff.Size = New System.Drawing.Size(55, 30)
        Me.BtnAllOff.TabIndex = 0
        Me.BtnAllOff.Text = "全OFF"
        Me.BtnAllOff.UseVisualStyleBackColor = True
        '
        'BtnKaimeTenso
        '
        Me.BtnKaimeTenso.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnKaimeTenso.BackColor = System.Drawing.SystemColors.Control
        Me.BtnKaimeTenso.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnKaimeTenso.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnKaimeTenso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnKaimeTenso.Location = New System.Drawing.Point(1177, 908)
        Me.BtnKaimeTenso.Name = "BtnKaimeTenso"
        Me.BtnKaimeTenso.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnKaimeTenso.Size = New System.Drawing.Size(100, 30)
        Me.BtnKaimeTenso.TabIndex = 0
        Me.BtnKaimeTenso.Text = "選択買目追加"
        Me.BtnKaimeTenso.UseVisualStyleBackColor = True
        '
        'BtnShushi
        '
        Me.BtnShushi.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnShushi.BackColor = System.Drawing.SystemColors.Control
        Me.BtnShushi.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnShushi.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnShushi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnShushi.Location = New System.Drawing.Point(1580, 944)
        Me.BtnShushi.Name = "BtnShushi"
        Me.BtnShushi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnShushi.Size = New System.Drawing.Size(80, 30)
        Me.BtnShushi.TabIndex = 0
        Me.BtnShushi.Text = "収支表"
        Me.BtnShushi.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'C1FlexGridRaceCard1
        '
        Me.C1FlexGridRaceCard1.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.C1FlexGridRaceCard1.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.C1FlexGridRaceCard1.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridRaceCard1.BackColor = System.Drawing.Color.LightGray
        Me.C1FlexGridRaceCard1.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.C1FlexGridRaceCard1.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.C1FlexGridRaceCard1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C1FlexGridRaceCard1.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.C1FlexGridRaceCard1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C1FlexGridRaceCard1.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridRaceCard1.Location = New System.Drawing.Point(0, 0)
        Me.C1FlexGridRaceCard1.Name = "C1FlexGridRaceCard1"
        Me.C1FlexGridRaceCard1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.C1FlexGridRaceCard1.Size = New System.Drawing.Size(904, 259)
        Me.C1FlexGridRaceCard1.StyleInfo = resources.GetString("C1FlexGridRaceCard1.StyleInfo")
        Me.C1FlexGridRaceCard1.TabIndex = 0
        '
        'C1FlexGridRaceInfo1
        '
        Me.C1FlexGridRaceInfo1.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.C1FlexGridRaceInfo1.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridRaceInfo1.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.C1FlexGridRaceInfo1.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.C1FlexGridRaceInfo1.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.C1FlexGridRaceInfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.C1FlexGridRaceInfo1.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridRaceInfo1.Location = New System.Drawing.Point(12, 38)
        Me.C1FlexGridRaceInfo1.Name = "C1FlexGridRaceInfo1"
        Me.C1FlexGridRaceInfo1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.C1FlexGridRaceInfo1.Size = New System.Drawing.Size(100, 28)
        Me.C1FlexGridRaceInfo1.TabIndex = 0
        '
        'C1FlexGridSelectOddsKachishiki
        '
        Me.C1FlexGridSelectOddsKachishiki.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.C1FlexGridSelectOddsKachishiki.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.C1FlexGridSelectOddsKachishiki.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridSelectOddsKachishiki.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.C1FlexGridSelectOddsKachishiki.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.C1FlexGridSelectOddsKachishiki.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.C1FlexGridSelectOddsKachishiki.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.C1FlexGridSelectOddsKachishiki.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.C1FlexGridSelectOddsKachishiki.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridSelectOddsKachishiki.Location = New System.Drawing.Point(959, 447)
        Me.C1FlexGridSelectOddsKachishiki.Name = "C1FlexGridSelectOddsKachishiki"
        Me.C1FlexGridSelectOddsKachishiki.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.C1FlexGridSelectOddsKachishiki.Size = New System.Drawing.Size(80, 278)
        Me.C1FlexGridSelectOddsKachishiki.StyleInfo = resources.GetString("C1FlexGridSelectOddsKachishiki.StyleInfo")
        Me.C1FlexGridSelectOddsKachishiki.TabIndex = 0
        '
        'C1FlexGridType1OddsHyo
        '
        Me.C1FlexGridType1OddsHyo.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.C1FlexGridType1OddsHyo.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.C1FlexGridType1OddsHyo.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridType1OddsHyo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.C1FlexGridType1OddsHyo.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.C1FlexGridType1OddsHyo.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.C1FlexGridType1OddsHyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.C1FlexGridType1OddsHyo.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridType1OddsHyo.Location = New System.Drawing.Point(1045, 447)
        Me.C1FlexGridType1OddsHyo.Name = "C1FlexGridType1OddsHyo"
        Me.C1FlexGridType1OddsHyo.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.C1FlexGridType1OddsHyo.Size = New System.Drawing.Size(289, 278)
        Me.C1FlexGridType1OddsHyo.StyleInfo = resources.GetString("C1FlexGridType1OddsHyo.StyleInfo")
        Me.C1FlexGridType1OddsHyo.TabIndex = 0
        '
        'C1FlexGridHaraimodoshi
        '
        Me.C1FlexGridHaraimodoshi.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.C1FlexGridHaraimodoshi.AllowEditing = False
        Me.C1FlexGridHaraimodoshi.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridHaraimodoshi.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.C1FlexGridHaraimodoshi.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.C1FlexGridHaraimodoshi.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.C1FlexGridHaraimodoshi.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridHaraimodoshi.Language = C1.Util.Localization.Language.Japanese
        Me.C1FlexGridHaraimodoshi.Location = New System.Drawing.Point(30, 813)
        Me.C1FlexGridHaraimodoshi.Name = "C1FlexGridHaraimodoshi"
        Me.C1FlexGridHaraimodoshi.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.C1FlexGridHaraimodoshi.Size = New System.Drawing.Size(922, 138)
        Me.C1FlexGridHaraimodoshi.StyleInfo = resources.GetString("C1FlexGridHaraimodoshi.StyleInfo")
        Me.C1FlexGridHaraimodoshi.TabIndex = 0
        '
        'C1FlexGridKaimeHyoTotal
        '
        Me.C1FlexGridKaimeHyoTotal.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.C1FlexGridKaimeHyoTotal.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.C1FlexGridKaimeHyoTotal.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridKaimeHyoTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.C1FlexGridKaimeHyoTotal.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.C1FlexGridKaimeHyoTotal.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.C1FlexGridKaimeHyoTotal.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.C1FlexGridKaimeHyoTotal.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridKaimeHyoTotal.Location = New System.Drawing.Point(1353, 738)
        Me.C1FlexGridKaimeHyoTotal.Margin = New System.Windows.Forms.Padding(0)
        Me.C1FlexGridKaimeHyoTotal.Name = "C1FlexGridKaimeHyoTotal"
        Me.C1FlexGridKaimeHyoTotal.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.C1FlexGridKaimeHyoTotal.Size = New System.Drawing.Size(289, 79)
        Me.C1FlexGridKaimeHyoTotal.TabIndex = 0
        '
        'C1FlexGridKaimeHyo
        '
        Me.C1FlexGridKaimeHyo.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.C1FlexGridKaimeHyo.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.C1FlexGridKaimeHyo.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridKaimeHyo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.C1FlexGridKaimeHyo.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.C1FlexGridKaimeHyo.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.C1FlexGridKaimeHyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.C1FlexGridKaimeHyo.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridKaimeHyo.Location = New System.Drawing.Point(1353, 447)
        Me.C1FlexGridKaimeHyo.Name = "C1FlexGridKaimeHyo"
        Me.C1FlexGridKaimeHyo.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.C1FlexGridKaimeHyo.Size = New System.Drawing.Size(289, 278)
        Me.C1FlexGridKaimeHyo.TabIndex = 0
        '
        'C1DockingTab1
        '
        Me.C1DockingTab1.BackColor = System.Drawing.SystemColors.Control
        Me.C1DockingTab1.Controls.Add(Me.C1DockingTabPage1)
        Me.C1DockingTab1.Controls.Add(Me.C1DockingTabPage2)
        Me.C1DockingTab1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.C1DockingTab1.ImageList = Me.ImageList1
        Me.C1DockingTab1.Location = New System.Drawing.Point(12, 72)
        Me.C1DockingTab1.Name = "C1DockingTab1"
        Me.C1DockingTab1.Size = New System.Drawing.Size(906, 292)
        Me.C1DockingTab1.TabIndex = 0
        Me.C1DockingTab1.TabLook = C1.Win.C1Command.ButtonLookFlags.TextAndImage
        Me.C1DockingTab1.TabSizeMode = C1.Win.C1Command.TabSizeModeEnum.FitLabel
        Me.C1DockingTab1.TabsSpacing = 0
        Me.C1DockingTab1.TabStyle = C1.Win.C1Command.TabStyleEnum.Standard
        Me.C1DockingTab1.TextDirection = C1.Win.C1Command.TabTextDirectionEnum.Horizontal
        Me.C1DockingTab1.VisualStyle = C1.Win.C1Command.VisualStyle.Custom
        Me.C1DockingTab1.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2010Black
        '
        'C1DockingTabPage1
        '
        Me.C1DockingTabPage1.Controls.Add(Me.C1FlexGridRaceCard1)
        Me.C1DockingTabPage1.ImageIndex = 0
        Me.C1DockingTabPage1.Location = New System.Drawing.Point(1, 32)
        Me.C1DockingTabPage1.Name = "C1DockingTabPage1"
        Me.C1DockingTabPage1.Size = New System.Drawing.Size(904, 259)
        Me.C1DockingTabPage1.TabBackColor = System.Drawing.SystemColors.Control
        Me.C1DockingTabPage1.TabBackColorSelected = System.Drawing.SystemColors.Control
        Me.C1DockingTabPage1.TabForeColorSelected = System.Drawing.Color.Red
        Me.C1DockingTabPage1.TabIndex = 0
        Me.C1DockingTabPage1.Text = "出走表"
        '
        'C1DockingTabPage2
        '
        Me.C1DockingTabPage2.ImageIndex = 0
        Me.C1DockingTabPage2.Location = New System.Drawing.Point(1, 32)
        Me.C1DockingTabPage2.Name = "C1DockingTabPage2"
        Me.C1DockingTabPage2.Size = New System.Drawing.Size(904, 259)
        Me.C1DockingTabPage2.TabBackColor = System.Drawing.SystemColors.Control
        Me.C1DockingTabPage2.TabBackColorSelected = System.Drawing.SystemColors.Control
        Me.C1DockingTabPage2.TabForeColorSelected = System.Drawing.Color.Red
        Me.C1DockingTabPage2.TabIndex = 1
        Me.C1DockingTabPage2.Text = "回収率最適化分析"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "2673_16.png")
        '
        'BtnKaimeHyoClear
        '
        Me.BtnKaimeHyoClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnKaimeHyoClear.BackColor = System.Drawing.SystemColors.Control
        Me.BtnKaimeHyoClear.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnKaimeHyoClear.Location = New System.Drawing.Point(1314, 867)
        Me.BtnKaimeHyoClear.Name = "BtnKaimeHyoClear"
        Me.BtnKaimeHyoClear.Size = New System.Drawing.Size(130, 30)
        Me.BtnKaimeHyoClear.TabIndex = 0
        Me.BtnKaimeHyoClear.Text = "資金配分表クリア"
        Me.BtnKaimeHyoClear.UseVisualStyleBackColor = True
        '
        'LblTime
        '
        Me.LblTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblTime.BackColor = System.Drawing.Color.Black
        Me.LblTime.Font = New System.Drawing.Font("游ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblTime.ForeColor = System.Drawing.Color.Lime
        Me.LblTime.Location = New System.Drawing.Point(1702, 5)
        Me.LblTime.Name = "LblTime"
        Me.LblTime.Size = New System.Drawing.Size(180, 30)
        Me.LblTime.TabIndex = 0
        Me.LblTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnRaceSelect
        '
        Me.BtnRaceSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnRaceSelect.BackColor = System.Drawing.SystemColors.Control
        Me.BtnRaceSelect.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnRaceSelect.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnRaceSelect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnRaceSelect.Location = New System.Drawing.Point(1324, 5)
        Me.BtnRaceSelect.Name = "BtnRaceSelect"
        Me.BtnRaceSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnRaceSelect.Size = New System.Drawing.Size(120, 30)
        Me.BtnRaceSelect.TabIndex = 0
        Me.BtnRaceSelect.Text = "レース選択"
        Me.BtnRaceSelect.UseVisualStyleBackColor = True
        '
        'BtnBeforeRace
        '
        Me.BtnBeforeRace.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnBeforeRace.BackColor = System.Drawing.SystemColors.Control
        Me.BtnBeforeRace.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnBeforeRace.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnBeforeRace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnBeforeRace.Location = New System.Drawing.Point(1450, 5)
        Me.BtnBeforeRace.Name = "BtnBeforeRace"
        Me.BtnBeforeRace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnBeforeRace.Size = New System.Drawing.Size(120, 30)
        Me.BtnBeforeRace.TabIndex = 0
        Me.BtnBeforeRace.Text = "前のレース↑"
        Me.BtnBeforeRace.UseVisualStyleBackColor = True
        '
        'BtnNextRace
        '
        Me.BtnNextRace.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnNextRace.BackColor = System.Drawing.SystemColors.Control
        Me.BtnNextRace.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnNextRace.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnNextRace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnNextRace.Location = New System.Drawing.Point(1576, 5)
        Me.BtnNextRace.Name = "BtnNextRace"
        Me.BtnNextRace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnNextRace.Size = New System.Drawing.Size(120, 30)
        Me.BtnNextRace.TabIndex = 0
        Me.BtnNextRace.Text = "次のレース↓"
        Me.BtnNextRace.UseVisualStyleBackColor = True
        '
        'BtnOddsAdjustmentPercentage
        '
        Me.BtnOddsAdjustmentPercentage.BackColor = System.Drawing.SystemColors.Control
        Me.BtnOddsAdjustmentPercentage.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnOddsAdjustmentPercentage.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnOddsAdjustmentPercentage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnOddsAdjustmentPercentage.Location = New System.Drawing.Point(131, 5)
        Me.BtnOddsAdjustmentPercentage.Name = "BtnOddsAdjustmentPercentage"
        Me.BtnOddsAdjustmentPercentage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnOddsAdjustmentPercentage.Size = New System.Drawing.Size(120, 30)
        Me.BtnOddsAdjustmentPercentage.TabIndex = 0
        Me.BtnOddsAdjustmentPercentage.Text = "調整オッズ設定"
        Me.BtnOddsAdjustmentPercentage.UseVisualStyleBackColor = True
        '
        'BtnZandaka
        '
        Me.BtnZandaka.BackColor = System.Drawing.SystemColors.Control
        Me.BtnZandaka.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnZandaka.Location = New System.Drawing.Point(473, 5)
        Me.BtnZandaka.Name = "BtnZandaka"
        Me.BtnZandaka.Size = New System.Drawing.Size(100, 30)
        Me.BtnZandaka.TabIndex = 0
        Me.BtnZandaka.Text = "残高照会"
        Me.BtnZandaka.UseVisualStyleBackColor = True
        '
        'BtnShukkin
        '
        Me.BtnShukkin.BackColor = System.Drawing.SystemColors.Control
        Me.BtnShukkin.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnShukkin.Location = New System.Drawing.Point(365, 5)
        Me.BtnShukkin.Name = "BtnShukkin"
        Me.BtnShukkin.Size = New System.Drawing.Size(100, 30)
        Me.BtnShukkin.TabIndex = 0
        Me.BtnShukkin.Text = "出金指示"
        Me.BtnShukkin.UseVisualStyleBackColor = True
        '
        'BtnNyukin
        '
        Me.BtnNyukin.BackColor = System.Drawing.SystemColors.Control
        Me.BtnNyukin.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnNyukin.Location = New System.Drawing.Point(257, 5)
        Me.BtnNyukin.Name = "BtnNyukin"
        Me.BtnNyukin.Size = New System.Drawing.Size(100, 30)
        Me.BtnNyukin.TabIndex = 0
        Me.BtnNyukin.Text = "入金指示"
        Me.BtnNyukin.UseVisualStyleBackColor = True
        '
        'BtnLoginSet
        '
        Me.BtnLoginSet.BackColor = System.Drawing.SystemColors.Control
        Me.BtnLoginSet.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnLoginSet.Location = New System.Drawing.Point(5, 5)
        Me.BtnLoginSet.Name = "BtnLoginSet"
        Me.BtnLoginSet.Size = New System.Drawing.Size(120, 30)
        Me.BtnLoginSet.TabIndex = 0
        Me.BtnLoginSet.Text = "ログイン設定"
        Me.BtnLoginSet.UseVisualStyleBackColor = True
        '
        'BtnRadio1
        '
        Me.BtnRadio1.BackColor = System.Drawing.SystemColors.Control
        Me.BtnRadio1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnRadio1.Location = New System.Drawing.Point(579, 5)
        Me.BtnRadio1.Name = "BtnRadio1"
        Me.BtnRadio1.Size = New System.Drawing.Size(100, 30)
        Me.BtnRadio1.TabIndex = 0
        Me.BtnRadio1.Text = "ラジオNIKKEI1"
        Me.BtnRadio1.UseVisualStyleBackColor = True
        '
        'BtnRadio2
        '
        Me.BtnRadio2.BackColor = System.Drawing.SystemColors.Control
        Me.BtnRadio2.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnRadio2.Location = New System.Drawing.Point(685, 5)
        Me.BtnRadio2.Name = "BtnRadio2"
        Me.BtnRadio2.Size = New System.Drawing.Size(100, 30)
        Me.BtnRadio2.TabIndex = 0
        Me.BtnRadio2.Text = "ラジオNIKKEI2"
        Me.BtnRadio2.UseVisualStyleBackColor = True
        '
        'BtnGreenChannel
        '
        Me.BtnGreenChannel.BackColor = System.Drawing.SystemColors.Control
        Me.BtnGreenChannel.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnGreenChannel.Location = New System.Drawing.Point(791, 5)
        Me.BtnGreenChannel.Name = "BtnGreenChannel"
        Me.BtnGreenChannel.Size = New System.Drawing.Size(100, 30)
        Me.BtnGreenChannel.TabIndex = 0
        Me.BtnGreenChannel.Text = "GREENﾁｬﾝﾈﾙ"
        Me.BtnGreenChannel.UseVisualStyleBackColor = True
        '
        'BtnJRA
        '
        Me.BtnJRA.BackColor = System.Drawing.SystemColors.Control
        Me.BtnJRA.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnJRA.Location = New System.Drawing.Point(897, 5)
        Me.BtnJRA.Name = "BtnJRA"
        Me.BtnJRA.Size = New System.Drawing.Size(100, 30)
        Me.BtnJRA.TabIndex = 0
        Me.BtnJRA.Text = "JRA"
        Me.BtnJRA.UseVisualStyleBackColor = True
        '
        'BtnIPATLogin
        '
        Me.BtnIPATLogin.BackColor = System.Drawing.SystemColors.Control
        Me.BtnIPATLogin.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnIPATLogin.Location = New System.Drawing.Point(1003, 5)
        Me.BtnIPATLogin.Name = "BtnIPATLogin"
        Me.BtnIPATLogin.Size = New System.Drawing.Size(100, 30)
        Me.BtnIPATLogin.TabIndex = 0
        Me.BtnIPATLogin.Text = "IPATログイン"
        Me.BtnIPATLogin.UseVisualStyleBackColor = True
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 1000
        '
        'KeibaRaceCardForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(1887, 986)
        Me.Controls.Add(Me.BtnIPATLogin)
        Me.Controls.Add(Me.BtnJRA)
        Me.Controls.Add(Me.BtnGreenChannel)
        Me.Controls.Add(Me.BtnRadio2)
        Me.Controls.Add(Me.BtnRadio1)
        Me.Controls.Add(Me.LblTime)
        Me.Controls.Add(Me.BtnRaceSelect)
        Me.Controls.Add(Me.BtnBeforeRace)
        Me.Controls.Add(Me.BtnNextRace)
        Me.Controls.Add(Me.BtnOddsAdjustmentPercentage)
        Me.Controls.Add(Me.BtnZandaka)
        Me.Controls.Add(Me.BtnShukkin)
        Me.Controls.Add(Me.BtnNyukin)
        Me.Controls.Add(Me.BtnLoginSet)
        Me.Controls.Add(Me.BtnKaimeHyoClear)
        Me.Controls.Add(Me.C1DockingTab1)
        Me.Controls.Add(Me.C1FlexGridKaimeHyoTotal)
        Me.Controls.Add(Me.C1FlexGridKaimeHyo)
        Me.Controls.Add(Me.C1FlexGridHaraimodoshi)
        Me.Controls.Add(Me.C1FlexGridSelectOddsKachishiki)
        Me.Controls.Add(Me.C1FlexGridType1OddsHyo)
        Me.Controls.Add(Me.C1FlexGridRaceInfo1)
        Me.Controls.Add(Me.BtnShushi)
        Me.Controls.Add(Me.BtnKaimeTenso)
        Me.Controls.Add(Me.BtnAllOff)
        Me.Controls.Add(Me.BtnAllOn)
        Me.Controls.Add(Me.BtnShikinhaibun)
        Me.Controls.Add(Me.BtnSaishin)
        Me.Controls.Add(Me.BtnTohyo)
        Me.Controls.Add(Me.BtnKaimeAdd)
        Me.Controls.Add(Me.BtnClose)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MinimumSize = New System.Drawing.Size(1903, 1025)
        Me.Name = "KeibaRaceCardForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.C1FlexGridRaceCard1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGridRaceInfo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGridSelectOddsKachishiki, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGridType1OddsHyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGridHaraimodoshi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGridKaimeHyoTotal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGridKaimeHyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1DockingTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTab1.ResumeLayout(False)
        Me.C1DockingTabPage1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
