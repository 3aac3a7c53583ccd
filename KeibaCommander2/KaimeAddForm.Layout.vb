Imports System.Data.SQLite

Imports KeibaCom
Imports C1.Win.C1FlexGrid

Partial Class KaimeAddForm
    Inherits System.Windows.Forms.Form

#Region "画面初期表示処理"
    ''' <summary>
    '''  画面レイアウト設定処理
    ''' </summary>
    Private Sub SetGamen_layout_KaimeAdd()
        ' The horse-number buttons are reset to the unchecked colours and labelled 1 to 18, the
        ' three bet-type lists are filled, and the saved settings are then restored. The whole
        ' body is one Try, so the first failure skips every step after it. For example, a bad
        ' saved popularity bet type leaves both odds sections with their designer values.
        Try
            ' This is the first of three F1 sets of 18 buttons, one set for each Chaku number.
            ' Only ForeColor, BackColor and Text are set here, and Checked is left as it is. The
            ' colours alone give the unchecked look.
            ChkF1Chaku1Umaban1.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ' BackColor comes from the second shared constant. All 144 buttons reset in this
            ' method take the same FRCOLOR_SHABAN_CHKOFF and BGCOLOR_SHABAN_CHKOFF pair, so
            ' changing either constant restyles every set at once.
            ChkF1Chaku1Umaban1.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' Numbers 1 to 9 are labelled with full-width digits such as "１番", and 10 to 18 with
            ' half-width digits such as "10番". Every set below follows the same mix, so new
            ' buttons should too.
            ChkF1Chaku1Umaban1.Text = "１番"
            ' Each button gets the same three assignments, and the number in the control name
            ' matches its label, so ChkF1Chaku1Umaban2 shows "２番". A new button should follow both
            ' rules.
            ChkF1Chaku1Umaban2.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban2.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban2.Text = "２番"
            ChkF1Chaku1Umaban3.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban3.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban3.Text = "３番"
            ' None of the three assignments reads another, so their order within one button can
            ' change without effect. What matters is that all three are present for every button.
            ChkF1Chaku1Umaban4.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban4.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban4.Text = "４番"
            ChkF1Chaku1Umaban5.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban5.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban5.Text = "５番"
            ChkF1Chaku1Umaban6.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban6.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban6.Text = "６番"
            ' Only these three properties are written. Enabled, Visible, Tag and size stay as the
            ' designer set them, so any layout change for a button belongs in the designer, not
            ' here.
            ChkF1Chaku1Umaban7.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban7.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban7.Text = "７番"
            ChkF1Chaku1Umaban8.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban8.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban8.Text = "８番"
            ChkF1Chaku1Umaban9.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban9.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' Button 9 is the last label with a full-width digit. Its Text "９番" is two characters
            ' long.
            ChkF1Chaku1Umaban9.Text = "９番"
            ChkF1Chaku1Umaban10.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban10.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' From 10 upward the label uses two half-width digits, so "10番" is three characters
            ' long. Code that measures or slices Text must handle both lengths.
            ChkF1Chaku1Umaban10.Text = "10番"
            ChkF1Chaku1Umaban11.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban11.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban11.Text = "11番"
            ChkF1Chaku1Umaban12.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban12.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban12.Text = "12番"
            ChkF1Chaku1Umaban13.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban13.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' Labels 1 to 9 hold full-width digits, so a string comparison with a half-width "5番"
            ' would not match "５番". Labels 10 to 18 match half-width text exactly.
            ChkF1Chaku1Umaban13.Text = "13番"
            ChkF1Chaku1Umaban14.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban14.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban14.Text = "14番"
            ChkF1Chaku1Umaban15.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban15.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban15.Text = "15番"
            ChkF1Chaku1Umaban16.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban16.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' The button order here is ascending by number. Nothing depends on that order, but it
            ' makes a missing button easy to spot when the set is read top to bottom.
            ChkF1Chaku1Umaban16.Text = "16番"
            ChkF1Chaku1Umaban17.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban17.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban17.Text = "17番"
            ChkF1Chaku1Umaban18.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku1Umaban18.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' Button 18 closes the first F1 set. No set in this method has a button 19, so each
            ' set offers at most 18 numbers.
            ChkF1Chaku1Umaban18.Text = "18番"
            ' Second F1 set, reset the same way. Each set must list all 18 numbers, or a button
            ' left out keeps whatever look the designer gave it.
            ChkF1Chaku2Umaban1.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ' The colours and labels match the first F1 set, so buttons with the same number in
            ' different sets look alike and differ only by their control name.
            ChkF1Chaku2Umaban1.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban1.Text = "１番"
            ChkF1Chaku2Umaban2.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban2.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban2.Text = "２番"
            ChkF1Chaku2Umaban3.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban3.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban3.Text = "３番"
            ChkF1Chaku2Umaban4.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban4.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban4.Text = "４番"
            ChkF1Chaku2Umaban5.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban5.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban5.Text = "５番"
            ChkF1Chaku2Umaban6.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban6.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' ChkF1Chaku2Umaban6 is the 24th button reset, that is 18 from the first set plus 6.
            ChkF1Chaku2Umaban6.Text = "６番"
            ChkF1Chaku2Umaban7.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban7.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban7.Text = "７番"
            ChkF1Chaku2Umaban8.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban8.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban8.Text = "８番"
            ChkF1Chaku2Umaban9.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban9.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban9.Text = "９番"
            ChkF1Chaku2Umaban10.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban10.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban10.Text = "10番"
            ChkF1Chaku2Umaban11.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban11.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban11.Text = "11番"
            ChkF1Chaku2Umaban12.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban12.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' As in every set, this button's label number, 12, is the same as the number at the
            ' end of its control name.
            ChkF1Chaku2Umaban12.Text = "12番"
            ChkF1Chaku2Umaban13.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban13.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban13.Text = "13番"
            ChkF1Chaku2Umaban14.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban14.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban14.Text = "14番"
            ChkF1Chaku2Umaban15.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban15.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban15.Text = "15番"
            ChkF1Chaku2Umaban16.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban16.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' Half-width labels continue through 18 in this set too, following the mix set out in
            ' the first set.
            ChkF1Chaku2Umaban16.Text = "16番"
            ChkF1Chaku2Umaban17.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban17.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban17.Text = "17番"
            ChkF1Chaku2Umaban18.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku2Umaban18.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' This is the last button of the second F1 set. At this point 36 of the 54 F1 buttons
            ' are reset.
            ChkF1Chaku2Umaban18.Text = "18番"
            ' Third F1 set, the last one under that prefix.
            ChkF1Chaku3Umaban1.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ' Every line in this set must name a Chaku3 control. A line that named a Chaku2
            ' control instead would reset that button twice and leave its Chaku3 counterpart with
            ' the designer look.
            ChkF1Chaku3Umaban1.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban1.Text = "１番"
            ChkF1Chaku3Umaban2.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban2.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban2.Text = "２番"
            ChkF1Chaku3Umaban3.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban3.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban3.Text = "３番"
            ChkF1Chaku3Umaban4.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban4.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban4.Text = "４番"
            ChkF1Chaku3Umaban5.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban5.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' ChkF1Chaku3Umaban5 is the 41st button reset: 36 from the first two sets plus 5.
            ChkF1Chaku3Umaban5.Text = "５番"
            ChkF1Chaku3Umaban6.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban6.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban6.Text = "６番"
            ChkF1Chaku3Umaban7.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban7.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban7.Text = "７番"
            ChkF1Chaku3Umaban8.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban8.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban8.Text = "８番"
            ChkF1Chaku3Umaban9.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban9.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' The last full-width label of the third F1 set. The next button switches to
            ' half-width digits, like every set.
            ChkF1Chaku3Umaban9.Text = "９番"
            ChkF1Chaku3Umaban10.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban10.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban10.Text = "10番"
            ChkF1Chaku3Umaban11.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban11.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban11.Text = "11番"
            ChkF1Chaku3Umaban12.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban12.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban12.Text = "12番"
            ChkF1Chaku3Umaban13.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban13.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' The label is written after both colours, the same order used for every other button
            ' in the method.
            ChkF1Chaku3Umaban13.Text = "13番"
            ChkF1Chaku3Umaban14.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban14.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban14.Text = "14番"
            ChkF1Chaku3Umaban15.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban15.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban15.Text = "15番"
            ChkF1Chaku3Umaban16.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban16.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban16.Text = "16番"
            ChkF1Chaku3Umaban17.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban17.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban17.Text = "17番"
            ChkF1Chaku3Umaban18.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF1Chaku3Umaban18.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' This finishes all three F1 sets, 54 buttons in all.
            ChkF1Chaku3Umaban18.Text = "18番"
            ' The F2 prefix has two sets of 18 rather than three. They get the same colours and
            ' labels.
            ChkF2Chaku1Umaban1.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ' F2 has only Chaku1 and Chaku2 controls, so this prefix covers 36 buttons. The
            ' running total after F2 is 90.
            ChkF2Chaku1Umaban1.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban1.Text = "１番"
            ChkF2Chaku1Umaban2.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban2.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban2.Text = "２番"
            ChkF2Chaku1Umaban3.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban3.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban3.Text = "３番"
            ChkF2Chaku1Umaban4.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban4.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban4.Text = "４番"
            ChkF2Chaku1Umaban5.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban5.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' ChkF2Chaku1Umaban5 is the 59th button reset: the 54 F1 buttons plus 5.
            ChkF2Chaku1Umaban5.Text = "５番"
            ChkF2Chaku1Umaban6.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban6.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban6.Text = "６番"
            ChkF2Chaku1Umaban7.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban7.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban7.Text = "７番"
            ChkF2Chaku1Umaban8.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban8.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban8.Text = "８番"
            ChkF2Chaku1Umaban9.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban9.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban9.Text = "９番"
            ChkF2Chaku1Umaban10.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban10.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' The F2 labels use the same half-width form from 10 on as the F1 sets, so the same
            ' text rules apply to both prefixes.
            ChkF2Chaku1Umaban10.Text = "10番"
            ChkF2Chaku1Umaban11.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban11.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban11.Text = "11番"
            ChkF2Chaku1Umaban12.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban12.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban12.Text = "12番"
            ChkF2Chaku1Umaban13.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban13.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban13.Text = "13番"
            ChkF2Chaku1Umaban14.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban14.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban14.Text = "14番"
            ChkF2Chaku1Umaban15.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban15.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban15.Text = "15番"
            ChkF2Chaku1Umaban16.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban16.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban16.Text = "16番"
            ChkF2Chaku1Umaban17.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban17.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban17.Text = "17番"
            ChkF2Chaku1Umaban18.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku1Umaban18.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' This is the last button of the first F2 set.
            ChkF2Chaku1Umaban18.Text = "18番"
            ' Second F2 set.
            ChkF2Chaku2Umaban1.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ' The second F2 set mirrors the first label for label, so buttons with equal numbers
            ' share their Text across the two sets.
            ChkF2Chaku2Umaban1.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban1.Text = "１番"
            ChkF2Chaku2Umaban2.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban2.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban2.Text = "２番"
            ChkF2Chaku2Umaban3.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban3.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban3.Text = "３番"
            ChkF2Chaku2Umaban4.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban4.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban4.Text = "４番"
            ChkF2Chaku2Umaban5.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban5.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban5.Text = "５番"
            ChkF2Chaku2Umaban6.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban6.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' ChkF2Chaku2Umaban6 is the 78th button reset: 54 from F1, 18 from the first F2 set,
            ' and 6.
            ChkF2Chaku2Umaban6.Text = "６番"
            ChkF2Chaku2Umaban7.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban7.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban7.Text = "７番"
            ChkF2Chaku2Umaban8.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban8.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban8.Text = "８番"
            ChkF2Chaku2Umaban9.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban9.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban9.Text = "９番"
            ChkF2Chaku2Umaban10.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban10.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban10.Text = "10番"
            ChkF2Chaku2Umaban11.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban11.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban11.Text = "11番"
            ChkF2Chaku2Umaban12.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban12.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' Both colour constants are the same ones used in every set above, so this set's
            ' unchecked look matches them.
            ChkF2Chaku2Umaban12.Text = "12番"
            ChkF2Chaku2Umaban13.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban13.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban13.Text = "13番"
            ChkF2Chaku2Umaban14.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban14.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban14.Text = "14番"
            ChkF2Chaku2Umaban15.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban15.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban15.Text = "15番"
            ChkF2Chaku2Umaban16.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban16.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban16.Text = "16番"
            ChkF2Chaku2Umaban17.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban17.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban17.Text = "17番"
            ChkF2Chaku2Umaban18.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkF2Chaku2Umaban18.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' With this button, all 90 F1 and F2 buttons have the unchecked look.
            ChkF2Chaku2Umaban18.Text = "18番"
            'ボックスの馬番チェックボタンを初期化
            ChklBoxUmaban1.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ' Box selection uses a single set of 18 buttons.
            ChklBoxUmaban1.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' The box buttons get the same labels as every other set, so Text alone cannot tell a
            ' box button from an F1, F2 or Nagashi button. Only the control name can.
            ChklBoxUmaban1.Text = "１番"
            ChklBoxUmaban2.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban2.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban2.Text = "２番"
            ChklBoxUmaban3.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban3.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban3.Text = "３番"
            ChklBoxUmaban4.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban4.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban4.Text = "４番"
            ChklBoxUmaban5.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban5.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban5.Text = "５番"
            ChklBoxUmaban6.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban6.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' ChklBoxUmaban6 is the 96th button reset: 90 from the F1 and F2 sets plus 6.
            ChklBoxUmaban6.Text = "６番"
            ChklBoxUmaban7.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban7.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban7.Text = "７番"
            ChklBoxUmaban8.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban8.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban8.Text = "８番"
            ChklBoxUmaban9.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban9.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban9.Text = "９番"
            ChklBoxUmaban10.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban10.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban10.Text = "10番"
            ChklBoxUmaban11.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban11.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban11.Text = "11番"
            ChklBoxUmaban12.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban12.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' The box set uses the same colour pair as the others, so a box button and an F1
            ' button with the same number look identical here.
            ChklBoxUmaban12.Text = "12番"
            ChklBoxUmaban13.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban13.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban13.Text = "13番"
            ChklBoxUmaban14.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban14.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban14.Text = "14番"
            ChklBoxUmaban15.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban15.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban15.Text = "15番"
            ChklBoxUmaban16.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban16.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban16.Text = "16番"
            ChklBoxUmaban17.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban17.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban17.Text = "17番"
            ChklBoxUmaban18.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChklBoxUmaban18.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' This is the end of the single box set of 18. The total reset so far is 108.
            ChklBoxUmaban18.Text = "18番"
            'ながしの馬番チェックボタンを初期化
            ChkNagashi1Umaban1.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ' First of two Nagashi sets of 18 buttons.
            ChkNagashi1Umaban1.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' The first Nagashi set repeats the labels 1 to 18. Its colours come from the same
            ' pair of constants as before.
            ChkNagashi1Umaban1.Text = "１番"
            ChkNagashi1Umaban2.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban2.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban2.Text = "２番"
            ChkNagashi1Umaban3.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban3.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban3.Text = "３番"
            ChkNagashi1Umaban4.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban4.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban4.Text = "４番"
            ChkNagashi1Umaban5.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban5.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban5.Text = "５番"
            ChkNagashi1Umaban6.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban6.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban6.Text = "６番"
            ChkNagashi1Umaban7.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban7.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' ChkNagashi1Umaban7 is the 115th button reset: 108 before this set plus 7.
            ChkNagashi1Umaban7.Text = "７番"
            ChkNagashi1Umaban8.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban8.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban8.Text = "８番"
            ChkNagashi1Umaban9.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban9.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban9.Text = "９番"
            ChkNagashi1Umaban10.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban10.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban10.Text = "10番"
            ChkNagashi1Umaban11.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban11.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban11.Text = "11番"
            ChkNagashi1Umaban12.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban12.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban12.Text = "12番"
            ChkNagashi1Umaban13.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban13.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban13.Text = "13番"
            ChkNagashi1Umaban14.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban14.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' Label 14 is half-width like every label from 10 on, in this set as in the rest.
            ChkNagashi1Umaban14.Text = "14番"
            ChkNagashi1Umaban15.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban15.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban15.Text = "15番"
            ChkNagashi1Umaban16.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban16.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban16.Text = "16番"
            ChkNagashi1Umaban17.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban17.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban17.Text = "17番"
            ChkNagashi1Umaban18.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi1Umaban18.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' This is the end of the first Nagashi set, which brings the total to 126.
            ChkNagashi1Umaban18.Text = "18番"
            ' Second Nagashi set, completing the reset before the lists are filled.
            ChkNagashi2Umaban1.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ' This set has the same 18 labels as the first Nagashi set. Each line must name a
            ' Nagashi2 control, or a Nagashi2 button keeps its designer look.
            ChkNagashi2Umaban1.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban1.Text = "１番"
            ChkNagashi2Umaban2.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban2.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban2.Text = "２番"
            ChkNagashi2Umaban3.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban3.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban3.Text = "３番"
            ChkNagashi2Umaban4.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban4.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban4.Text = "４番"
            ChkNagashi2Umaban5.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban5.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban5.Text = "５番"
            ChkNagashi2Umaban6.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban6.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' ChkNagashi2Umaban6 is the 132nd button reset: 126 before this set plus 6.
            ChkNagashi2Umaban6.Text = "６番"
            ChkNagashi2Umaban7.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban7.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban7.Text = "７番"
            ChkNagashi2Umaban8.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban8.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban8.Text = "８番"
            ChkNagashi2Umaban9.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban9.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban9.Text = "９番"
            ChkNagashi2Umaban10.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban10.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban10.Text = "10番"
            ChkNagashi2Umaban11.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban11.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban11.Text = "11番"
            ChkNagashi2Umaban12.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban12.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' Like every button in the method, this one is only recoloured and relabelled. Its
            ' Checked state keeps whatever value it already had.
            ChkNagashi2Umaban12.Text = "12番"
            ChkNagashi2Umaban13.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban13.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban13.Text = "13番"
            ChkNagashi2Umaban14.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban14.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban14.Text = "14番"
            ChkNagashi2Umaban15.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban15.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban15.Text = "15番"
            ChkNagashi2Umaban16.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban16.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban16.Text = "16番"
            ChkNagashi2Umaban17.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban17.BackColor = BGCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban17.Text = "17番"
            ChkNagashi2Umaban18.ForeColor = FRCOLOR_SHABAN_CHKOFF
            ChkNagashi2Umaban18.BackColor = BGCOLOR_SHABAN_CHKOFF
            ' This is the 144th and last button reset. Everything after it fills the three
            ' bet-type lists and restores the numeric fields.
            ChkNagashi2Umaban18.Text = "18番"
            '人気項目
            With CboNinkiKakeshiki
                ' Clearing first keeps a repeat call from doubling the entries. All eight entries
                ' must be in place before SelectedIndex is set below, because that index points
                ' into this list.
                .Items.Clear()
                ' Codes 1 to 8 are added in order, so a list index is always the code minus one.
                ' Index 0 is code 1 and index 7 is code 8.
                .Items.Add(KeibaInfo.GetKachishikiMoji(1))
                ' Index 1 holds the text for code 2. GetKachishikiMoji is called once per code, so
                ' the list shows its strings in code order.
                .Items.Add(KeibaInfo.GetKachishikiMoji(2))
                .Items.Add(KeibaInfo.GetKachishikiMoji(3))
                .Items.Add(KeibaInfo.GetKachishikiMoji(4))
                .Items.Add(KeibaInfo.GetKachishikiMoji(5))
                .Items.Add(KeibaInfo.GetKachishikiMoji(6))
                .Items.Add(KeibaInfo.GetKachishikiMoji(7))
                ' After this Add the list holds exactly eight entries at indexes 0 to 7. That is
                ' the range the saved SelectedIndex below must fall within.
                .Items.Add(KeibaInfo.GetKachishikiMoji(8))
            End With
            ' The saved value is a 0-based list index. Valid values run from -1 (no selection) to
            ' 7, and the default "7" selects the eighth entry, GetKachishikiMoji(8). A number
            ' outside that range makes SelectedIndex throw ArgumentOutOfRangeException. A
            ' non-numeric string makes CInt throw InvalidCastException. Either one jumps straight
            ' to the Catch.
            CboNinkiKakeshiki.SelectedIndex = CInt(RegistryCom.GetCurrentUserRegistry(REG_KAIME_ADD_SUBKEY, "NinkiKakeshiki", "7"))
            ' Popularity defaults to the range 1 to 50. Setting NumericUpDown.Value throws
            ' ArgumentOutOfRangeException when the number lies outside the control's Minimum to
            ' Maximum. Those limits must therefore admit both the defaults and any value that may
            ' have been saved.
            NumericUpDownNinkiNinkiF.Value = CInt(RegistryCom.GetCurrentUserRegistry(REG_KAIME_ADD_SUBKEY, "NinkiNinkiF", "1"))
            ' The upper bound is read from its own key after the lower bound. If this line throws,
            ' the lower bound is already set and stays. The two bounds are restored separately,
            ' each from its own stored value.
            NumericUpDownNinkiNinkiT.Value = CInt(RegistryCom.GetCurrentUserRegistry(REG_KAIME_ADD_SUBKEY, "NinkiNinkiT", "50"))
            'オッズ幅項目
            With CboOddsHaniKakeshiki
                ' This Clear runs only if the popularity section above finished without an
                ' exception. Otherwise the list keeps the entries it had before the call.
                .Items.Clear()
                ' Index 0 is code 1 here too, so this list matches the popularity list entry for
                ' entry.
                .Items.Add(KeibaInfo.GetKachishikiMoji(1))
                .Items.Add(KeibaInfo.GetKachishikiMoji(2))
                .Items.Add(KeibaInfo.GetKachishikiMoji(3))
                .Items.Add(KeibaInfo.GetKachishikiMoji(4))
                ' Index 4 holds the text for code 5, the same mapping as in the popularity list.
                .Items.Add(KeibaInfo.GetKachishikiMoji(5))
                .Items.Add(KeibaInfo.GetKachishikiMoji(6))
                .Items.Add(KeibaInfo.GetKachishikiMoji(7))
                ' This makes eight entries again, so indexes 0 to 7 are valid for the saved
                ' OddsHaniKakeshiki value.
                .Items.Add(KeibaInfo.GetKachishikiMoji(8))
            End With
            ' The same index rule applies as for the popularity list. All three lists hold the
            ' same eight entries in the same order, so one saved index means the same bet type in
            ' each.
            CboOddsHaniKakeshiki.SelectedIndex = CInt(RegistryCom.GetCurrentUserRegistry(REG_KAIME_ADD_SUBKEY, "OddsHaniKakeshiki", "7"))
            ' Odds are converted with CDec, so a fractional saved value such as "12.5" keeps its
            ' decimals. CDec parses strings with the current culture, so a value written with
            ' another decimal separator may fail to convert. The default range is 50 to 200.
            NumericUpDownOddsHaniOddsF.Value = CDec(RegistryCom.GetCurrentUserRegistry(REG_KAIME_ADD_SUBKEY, "OddsHaniOddsF", "50"))
            ' The upper odds bound defaults to 200 and goes through CDec like the lower one, so
            ' saved values "200" and "200.0" give the same Value.
            NumericUpDownOddsHaniOddsT.Value = CDec(RegistryCom.GetCurrentUserRegistry(REG_KAIME_ADD_SUBKEY, "OddsHaniOddsT", "200"))
            'オッズボーダー項目
            With CboOddsBorderKaimeKakeshiki
                ' This third clear-and-fill comes after both odds range fields. An exception in
                ' either of them leaves this list unfilled.
                .Items.Clear()
                ' Code 1 goes in first, at index 0, as in the other two lists.
                .Items.Add(KeibaInfo.GetKachishikiMoji(1))
                .Items.Add(KeibaInfo.GetKachishikiMoji(2))
                .Items.Add(KeibaInfo.GetKachishikiMoji(3))
                .Items.Add(KeibaInfo.GetKachishikiMoji(4))
                ' Index 5 holds the text for code 6. A saved OddsBorderKaimeKakeshiki of "5"
                ' therefore selects this entry.
                .Items.Add(KeibaInfo.GetKachishikiMoji(5))
                .Items.Add(KeibaInfo.GetKachishikiMoji(6))
                .Items.Add(KeibaInfo.GetKachishikiMoji(7))
                ' This last Add completes the third list. All three lists now map index n to code
                ' n+1; for example, index 3 maps to code 4.
                .Items.Add(KeibaInfo.GetKachishikiMoji(8))
            End With
            ' Same index rule and default as the two lists above. The eighth entry is selected
            ' unless another index was saved.
            CboOddsBorderKaimeKakeshiki.SelectedIndex = CInt(RegistryCom.GetCurrentUserRegistry(REG_KAIME_ADD_SUBKEY, "OddsBorderKaimeKakeshiki", "7"))
            ' The threshold odds default to 50 and go through CDec, so fractions are kept. Setting
            ' Value throws if the number is outside the control's Minimum to Maximum.
            NumericUpDownOddsBorderOdds.Value = CDec(RegistryCom.GetCurrentUserRegistry(REG_KAIME_ADD_SUBKEY, "OddsBorderOdds", "50"))
            ' Tensu is a whole number, so it goes through CInt. CInt rounds halves to the nearest
            ' even integer, so a saved "2.5" becomes 2 and "3.5" becomes 4. The default is 50.
            NumericUpDownOddsBorderTensu.Value = CInt(RegistryCom.GetCurrentUserRegistry(REG_KAIME_ADD_SUBKEY, "OddsBorderTensu", "50"))
        Catch ex As Exception
            ' Control reaches here with every earlier step already applied. The form therefore
            ' keeps whatever was restored before the failure.
            ExceptionProcess(ex)
        End Try
    End Sub

#End Region

End Class
