Partial Class KeibaRaceCardForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents BtnClose As Button
    Friend WithEvents BtnKaimeAdd As Button
    Friend WithEvents BtnShikinhaibun As Button
    Friend WithEvents BtnTohyo As Button
    Friend WithEvents BtnSaishin As Button
    Friend WithEvents BtnAllOn As Button
    Friend WithEvents BtnAllOff As Button
    Friend WithEvents BtnKaimeTenso As Button
    Friend WithEvents BtnShushi As Button
    Friend WithEvents Timer1 As Timer
    Friend WithEvents C1FlexGridRaceCard1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents C1FlexGridRaceInfo1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents C1FlexGridSelectOddsKachishiki As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents C1FlexGridType1OddsHyo As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents C1FlexGridHaraimodoshi As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents C1FlexGridKaimeHyoTotal As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents C1FlexGridKaimeHyo As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents C1DockingTab1 As C1.Win.C1Command.C1DockingTab
    Friend WithEvents C1DockingTabPage1 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents BtnKaimeHyoClear As Button
    Friend WithEvents LblTime As Label
    Friend WithEvents BtnRaceSelect As Button
    Friend WithEvents BtnBeforeRace As Button
    Friend WithEvents BtnNextRace As Button
    Friend WithEvents BtnOddsAdjustmentPercentage As Button
    Friend WithEvents BtnZandaka As Button
    Friend WithEvents BtnShukkin As Button
    Friend WithEvents BtnNyukin As Button
    Friend WithEvents BtnLoginSet As Button
    Friend WithEvents BtnRadio1 As Button
    Friend WithEvents BtnRadio2 As Button
    Friend WithEvents BtnGreenChannel As Button
    Friend WithEvents BtnJRA As Button
    Friend WithEvents BtnIPATLogin As Button
    Friend WithEvents Timer2 As Timer
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents C1DockingTabPage2 As C1.Win.C1Command.C1DockingTabPage
End Class
