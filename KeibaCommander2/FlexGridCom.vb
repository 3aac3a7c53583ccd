Imports C1.Win.C1FlexGrid

''' <summary>
''' Builds a fixed catalogue of named CellStyle objects on a C1FlexGrid and supplies grid event
''' handlers that act on those names. SetFlexGridCellStyle adds every style in one pass. It starts
''' with colour styles generated from CELL_STYLE_COLOR through GetColor, then adds input, button,
''' title, post-time, gate, result and venue styles, with the WakuBan and Kachishiki colours coming
''' from KeibaInfo. The handlers work only on a grid that has both these styles registered and the
''' handlers attached, because they read each cell's own style name with GetCellStyle and compare it
''' with literal strings. MouseEnterCell and MouseLeaveCell swap button cells between their Normal
''' and Focus styles, OwnerDrawCell paints an outline over those same buttons, and
''' FlexGrid_BeforeEdit cancels edits on any cell whose style name lacks "Input.". GetCellValue is a
''' standalone helper that reads one cell as text.
''' </summary>
Module FlexGridCom

    ''' <summary>
    ''' Every style is given its own new Font built from these values: 9-point regular for normal
    ''' styles and 11-point bold for Big ones. Some styles set bold or 14 points directly instead.
    ''' </summary>
    Private FONT_FAMILY As String = "游ゴシック" : Private FONT_SIZE As Single = 9 : Private FONT_STYLE As FontStyle = FontStyle.Regular
    ''' <summary>
    ''' FONT_FAMILY_BIG holds the same family string as FONT_FAMILY, so Big styles differ from
    ''' normal ones only in size and weight. None of the six font fields is assigned again after
    ''' initialisation, and being Private they cannot be changed from outside the module. Some Big
    ''' styles do not read FONT_FAMILY_BIG at all: Big.TitleMain, Big.WakuBan1 to 8 and Big.Bamei
    ''' take FONT_FAMILY. Changing only FONT_FAMILY_BIG therefore leaves those styles in the old
    ''' family.
    ''' </summary>
    Private FONT_FAMILY_BIG As String = "游ゴシック" : Private FONT_SIZE_BIG As Single = 11 : Private FONT_STYLE_BIG As FontStyle = FontStyle.Bold

    '色の設定（Back-Front）
    Private CELL_STYLE_COLOR(,) As String = {{"", ""},
                                             {"Black", "White"},
                                             {"Black", "Red"},
                                             {"White", "Black"},
                                             {"White", "Red"},
                                             {"White", "Pink"},
                                             {"White", "Blue"},
                                             {"Red", "Black"},
                                             {"Red", "White"},
                                             {"Red", "Yellow"},
                                             {"Green", "Black"},
                                             {"Green", "White"},
                                             {"Blue", "Black"},
                                             {"Blue", "White"},
                                             {"Yellow", "Black"},
                                             {"Yellow", "Red"},
                                             {"Pink", "Black"},
                                             {"Pink", "Red"},
                                             {"Cyan", "Black"},
                                             {"Cyan", "White"},
                                             {"LightBlue", "Black"},
                                             {"LightBlue", "White"},
                                             {"LightGreen", "Black"},
                                             {"LightGreen", "Red"},
                                             {"LightYellow", "Black"},
                                             {"LightYellow", "Red"},
                                             {"ControlColor", "Black"},
                                             {"ScrollBar", "White"},
                                             {"Magenta", "White"},
                                             {"Gray", "White"},
                                             {"Gray", "Black"}}

    '位置の設定（Left,Center,Right）
    Private CELL_STYLE_ALIGNMENT() As String = {"Left", "Center", "Right"}

    '-----------------------------------------------------------------------------------------------------------
    'フレックスグリッドのセルの値を取得(null対応)
    '-----------------------------------------------------------------------------------------------------------
    'p-Flexグリッド 　　：フレックスグリッドオブジェクト
    'p-Row　　　　　　　：行番号(数値)
    'p-Col　　　　　　　：列番号(数値)
    '<戻り値>           ：データ値
    '-----------------------------------------------------------------------------------------------------------
    Public Function GetCellValue(ByRef pFlexGrid As C1FlexGrid,
                                 ByVal pRow As Integer,
                                 ByVal pCol As Integer) As String
        ' This never returns Nothing. An empty cell and a cell holding an empty string both give
        ' "".
        Dim sValue As String = ""
        ' The test avoids calling ToString on Nothing. A DBNull value also comes back as "", since
        ' its ToString is empty.
        If IsNothing(pFlexGrid.Item(pRow, pCol)) = False Then
            ' The cell is read through Item a second time here. ToString works on the raw stored
            ' value, not on any display format set for the cell or column. A Decimal, for
            ' instance, comes back in the current culture's default number form.
            sValue = pFlexGrid.Item(pRow, pCol).ToString
        End If
        ' Because an empty cell and a cell holding "" both give "", a caller cannot tell them
        ' apart from this result. Callers can compare with "" directly and need no Nothing check.
        Return sValue
    End Function

    '-----------------------------------------------------------------------------------------------------------
    'フレックスグリッドのセルカーソル移動の設定
    '-----------------------------------------------------------------------------------------------------------
    Public Sub C1FlexGrid_MouseEnterCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs)
        ' A row or column index at or past Rows.Count or Cols.Count ends the handler before
        ' GetCellStyle or SetCellStyle is reached. These module Subs have no Handles clause, so
        ' they run only for grids that attach them.
        If e.Row >= CType(sender, C1.Win.C1FlexGrid.C1FlexGridBase).Rows.Count OrElse e.Col >= CType(sender, C1.Win.C1FlexGrid.C1FlexGridBase).Cols.Count Then
            ' Returning here keeps GetCellStyle and SetCellStyle from being asked about a row or
            ' column the grid does not have.
            Return
        End If
        'セルの種類判定
        With CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)
            ' sender is cast twice, to C1FlexGridBase for the bound check and to C1FlexGrid here.
            ' The handler should therefore be attached only to a C1FlexGrid, because any other
            ' sender makes CType throw an InvalidCastException.
            Dim Col As Integer = e.Col
            Dim Row As Integer = e.Row
            ' GetCellStyle returns the style set on this one cell, or Nothing when the cell has
            ' none. A button style given to a whole row or column is not seen here, so only
            ' buttons styled cell by cell react to the pointer.
            Dim Cs As CellStyle = .GetCellStyle(Row, Col)
            ' A cell without a style of its own is left untouched.
            If Not Cs Is Nothing Then
                ' Hover switches only the pairs NormalBtn/FocusBtn and Big.NormalBtn/Big.FocusBtn.
                ' These names must match the ones registered in SetFlexGridCellStyle and the ones
                ' tested in MouseLeaveCell and OwnerDrawCell, or a button keeps the wrong look.
                ' The Del and Ref button styles are not switched by this handler.
                If Cs.Name.Equals("NormalBtn") Then .SetCellStyle(Row, Col, "FocusBtn")
                ' Both Ifs test Cs, the style read before any change, so a cell just switched to
                ' FocusBtn on the line above is not tested again under its new name. A style has
                ' one name, so at most one of the two Ifs acts.
                If Cs.Name.Equals("Big.NormalBtn") Then .SetCellStyle(Row, Col, "Big.FocusBtn")
            End If
        End With
    End Sub

    '-----------------------------------------------------------------------------------------------------------
    'フレックスグリッドのセルの描画
    '-----------------------------------------------------------------------------------------------------------
    Public Sub C1FlexGrid_OwnerDrawCell(sender As Object, e As OwnerDrawCellEventArgs)
        'セルの種類判定
        With CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)
            ' Only the four button styles are drawn here. Any other cell, including the Del and
            ' Ref buttons, falls through untouched and gets no outline.
            Dim Col As Integer = e.Col
            ' The grid raises this event only when its DrawMode is set to OwnerDraw. Attaching the
            ' handler alone draws nothing extra.
            Dim Row As Integer = e.Row
            ' As in the mouse handlers, the choice rests on the cell's own style name. A button
            ' style applied to a whole row or column is drawn without an outline.
            Dim Cs As CellStyle = .GetCellStyle(Row, Col)
            ' A cell with no style of its own is not drawn here and is left for the grid to paint
            ' as usual.
            If Not Cs Is Nothing Then
                'NormalBtn・FocusBtn
                If Cs.Name.Equals("NormalBtn") OrElse Cs.Name.Equals("FocusBtn") Then
                    ' The default cell, with its stretched button image and text, is drawn first.
                    ' The outline below is then painted on top of it rather than hidden under it.
                    e.DrawCell(DrawCellFlags.All)
                    ' e.Bounds is the cell rectangle, and its Right and Bottom lie one pixel past
                    ' the last pixel inside it. With the insets below, for Right 90 the last
                    ' column inside is 89, so the right edge at 87 leaves columns 88 and 89 clear,
                    ' while the left edge at 11 leaves only column 10 clear. The outline therefore
                    ' sits nearer the top-left corner.
                    Dim rc As Rectangle = e.Bounds
                    ' The pen starts LightBlue and the name tests then set its colour. A new Pen
                    ' is created on every paint of every matching button cell.
                    Dim linePen As Pen = New Pen(Color.LightBlue, 1)
                    ' NormalBtn gets a light blue outline and FocusBtn a blue one. The hover
                    ' change therefore shows in the outline as well as in the background image.
                    If Cs.Name.Equals("NormalBtn") Then linePen.Color = Color.LightBlue
                    ' Only the two names that reach this branch are tested, so exactly one of the
                    ' two colour lines takes effect.
                    If Cs.Name.Equals("FocusBtn") Then linePen.Color = Color.Blue
                    ' x insets the top and left edges by 1 pixel and y insets the right and bottom
                    ' edges by 3. For bounds Left 10, Top 20, Right 90, Bottom 40, the outline
                    ' runs from (11, 21) to (87, 37).
                    Dim x As Integer = 1
                    ' x and y are fixed pixel counts that do not scale with the cell's size, the
                    ' font or the screen's DPI.
                    Dim y As Integer = 3
                    ' The four calls draw the top, bottom, left and right edges in that order.
                    ' Their ends meet at (Left+1, Top+1) and (Right-3, Bottom-3), so the lines
                    ' form a closed rectangle one pixel wide.
                    e.Graphics.DrawLine(linePen, rc.Left + x, rc.Top + x, rc.Right - y, rc.Top + x)
                    e.Graphics.DrawLine(linePen, rc.Left + x, rc.Bottom - y, rc.Right - y, rc.Bottom - y)
                    e.Graphics.DrawLine(linePen, rc.Left + x, rc.Top + x, rc.Left + x, rc.Bottom - y)
                    e.Graphics.DrawLine(linePen, rc.Right - y, rc.Top + x, rc.Right - y, rc.Bottom - y)
                    ' Disposing the pen releases its drawing resources as soon as the four lines
                    ' are done. The Graphics object belongs to the event and is not disposed here.
                    linePen.Dispose()
                ElseIf Cs.Name.Equals("Big.NormalBtn") OrElse Cs.Name.Equals("Big.FocusBtn") Then
                'Big.NormalBtn・Big.FocusBtn
                    e.DrawCell(DrawCellFlags.All)
                    ' The Big buttons use the same 1- and 3-pixel insets and the same colours, so
                    ' the larger font does not change the outline.
                    Dim rc As Rectangle = e.Bounds
                    ' This branch repeats the first one line for line with the Big names, so any
                    ' change to the outline must be made in both branches to keep normal and Big
                    ' buttons alike.
                    Dim linePen As Pen = New Pen(Color.LightBlue, 1)
                    If Cs.Name.Equals("Big.NormalBtn") Then linePen.Color = Color.LightBlue
                    If Cs.Name.Equals("Big.FocusBtn") Then linePen.Color = Color.Blue
                    Dim x As Integer = 1
                    Dim y As Integer = 3
                    e.Graphics.DrawLine(linePen, rc.Left + x, rc.Top + x, rc.Right - y, rc.Top + x)
                    e.Graphics.DrawLine(linePen, rc.Left + x, rc.Bottom - y, rc.Right - y, rc.Bottom - y)
                    e.Graphics.DrawLine(linePen, rc.Left + x, rc.Top + x, rc.Left + x, rc.Bottom - y)
                    e.Graphics.DrawLine(linePen, rc.Right - y, rc.Top + x, rc.Right - y, rc.Bottom - y)
                    ' As in the first branch, the pen is disposed before the handler returns.
                    linePen.Dispose()
                End If
            End If
        End With
    End Sub

    '-----------------------------------------------------------------------------------------------------------
    'フレックスグリッドのセルカーソル移動の設定
    '-----------------------------------------------------------------------------------------------------------
    Public Sub C1FlexGrid_MouseLeaveCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs)
        ' This mirrors MouseEnterCell, putting focused buttons back to their normal style behind
        ' the same index guard.
        If e.Row >= CType(sender, C1.Win.C1FlexGrid.C1FlexGridBase).Rows.Count OrElse e.Col >= CType(sender, C1.Win.C1FlexGrid.C1FlexGridBase).Cols.Count Then
            Return
        End If
        'セルの種類判定
        With CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)
            Dim Col As Integer = e.Col
            Dim Row As Integer = e.Row
            ' Only the cell's own style is read, which matches how MouseEnterCell set it with
            ' SetCellStyle.
            Dim Cs As CellStyle = .GetCellStyle(Row, Col)
            If Not Cs Is Nothing Then
                ' A cell already in NormalBtn, or in any other style, is left as it is. A leave
                ' event for a cell that never took the focused style therefore changes nothing.
                If Cs.Name.Equals("FocusBtn") Then .SetCellStyle(Row, Col, "NormalBtn")
                ' Big buttons go back to Big.NormalBtn, so they keep their larger font through the
                ' hover cycle.
                If Cs.Name.Equals("Big.FocusBtn") Then .SetCellStyle(Row, Col, "Big.NormalBtn")
            End If
        End With

    End Sub

    '-----------------------------------------------------------------------------------------------------------
    '（処理概要）フレックスグリッドの入力可否
    '-----------------------------------------------------------------------------------------------------------
    '<概要>
    '・入力可のCellStyleのみ入力を可とする
    '<引数>
    'p-sender 　　　　：フレックスグリッドオブジェクト
    '<戻り値> 　　　　：なし
    '-----------------------------------------------------------------------------------------------------------
    Public Sub FlexGrid_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs)
        'セルの種類判定
        With CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)
            ' Setting Cancel stops the edit before the editor opens.
            Dim Col As Integer = e.Col
            Dim Row As Integer = e.Row
            ' GetCellStyle sees only a style set on the cell itself. An Input style given to a
            ' whole column still leaves its cells with Nothing here, so the Else branch cancels
            ' editing for them.
            Dim Cs As CellStyle = .GetCellStyle(Row, Col)
            If Not Cs Is Nothing Then
                ' A cell can be edited only when its style name contains "Input." somewhere in it,
                ' and the match is case-sensitive. This covers Input.Left.String,
                ' Input.Right.Decimal, Input.Right.Integer and both Input.CheckBox styles.
                ' Renaming one of those styles, or giving a new editable style a name without
                ' "Input.", changes which cells accept edits.
                If Not Cs.Name.Contains("Input.") Then e.Cancel = True
            Else
                ' A cell with no style of its own is never editable. Every cell meant for input
                ' must be given one of the Input styles.
                e.Cancel = True
            End If
        End With
    End Sub

    '-----------------------------------------------------------------------------------------------------------
    '（処理概要）色の変換
    '-----------------------------------------------------------------------------------------------------------
    '<概要>
    '<引数>
    'pColor　　　　　　：設定色
    '<戻り値>           ：変換後の色
    '-----------------------------------------------------------------------------------------------------------
    Public Function GetColor(ByVal pColor As String) As Color
        ' Any name not listed below, including the empty string, returns Black.
        Dim Code As Color = Color.Black
        ' Each branch compares with =, which is case-sensitive under Option Compare Binary, so
        ' "red" misses every branch and gives Black. Every colour name in CELL_STYLE_COLOR has a
        ' branch below, and only the blank row 0 reaches the fallback. The Black branch gives the
        ' same value as the fallback.
        If pColor = "Black" Then
            Code = Color.Black
        ElseIf pColor = "White" Then
            Code = Color.White
        ElseIf pColor = "Red" Then
            Code = Color.Red
        ElseIf pColor = "Green" Then
            Code = Color.Green
        ElseIf pColor = "Blue" Then
            Code = Color.Blue
        ElseIf pColor = "Yellow" Then
            Code = Color.Yellow
        ElseIf pColor = "Pink" Then
            Code = Color.Pink
        ElseIf pColor = "Cyan" Then
            Code = Color.Cyan
        ElseIf pColor = "Gray" Then
            ' Gray is the framework Color.Gray, the same value the TimeCancel and Kaijyo0 styles
            ' set directly.
            Code = Color.Gray
        ElseIf pColor = "LightBlue" Then
            ' Most branches map a name to the framework colour of the same name. LightYellow,
            ' ControlColor and ScrollBar are the three that do not.
            Code = Color.LightBlue
        ElseIf pColor = "LightYellow" Then
            ' This LightYellow is RGB(255, 255, 192), not Color.LightYellow, which is (255, 255,
            ' 224). RGB puts red in the low byte, the OLE order that FromOle reads back. The same
            ' literal value is used for the pale result backgrounds further down.
            Code = ColorTranslator.FromOle(RGB(255, 255, 192))
        ElseIf pColor = "LightGreen" Then
            Code = Color.LightGreen
        ElseIf pColor = "Magenta" Then
            Code = Color.Magenta
        ElseIf pColor = "ControlColor" Then
            ' ControlColor and ScrollBar map to system colours, so the styles built from them
            ' follow the Windows colour scheme rather than a fixed value.
            Code = SystemColors.Control
        ElseIf pColor = "ScrollBar" Then
            Code = SystemColors.ScrollBar
        End If
        Return Code
    End Function

    '-----------------------------------------------------------------------------------------------------------
    'フレックスグリッドへのCellStyle登録処理
    '-----------------------------------------------------------------------------------------------------------
    'p-pC1FlexGrid　　　：フレックスグリッド
    '-----------------------------------------------------------------------------------------------------------
    Public Sub SetFlexGridCellStyle(ByRef pC1FlexGrid As C1FlexGrid)
        ' An exception stops registration at the point where it occurs and is passed to
        ' ErrorModule.ExceptionProcess. Styles added before it stay on the grid, the rest are
        ' missing, and the caller is not told.
        Try
            '色のセット
            Dim maxIndex As Integer = UBound(CELL_STYLE_COLOR) : Dim i As Integer
            ' Each colour row becomes a style named prefix, back colour, front colour, in that
            ' order; row 3 gives "Output.Left.White.Black". UBound returns the upper bound of the
            ' first dimension, 30, so this loop uses rows 1 to 30 and skips the blank row 0.
            ' Callers select these styles by string, so editing a colour name in the table renames
            ' the style they ask for. Any name GetColor does not know gives Black.
            For i = 1 To maxIndex
                ' Row 26, {"ControlColor", "Black"}, gives "Output.Left.ControlColor.Black" with a
                ' SystemColors.Control back colour behind black text. The style is already in the
                ' grid's collection once Add returns, and the With block then sets its properties
                ' in place.
                Dim st As CellStyle = pC1FlexGrid.Styles.Add("Output.Left." & CELL_STYLE_COLOR(i, 0) & "." & CELL_STYLE_COLOR(i, 1))
                With st
                    ' Type.GetType with a name string returns Nothing rather than throwing when
                    ' the type is not found. Every name used for DataType in this method is a core
                    ' framework type: System.String, System.Decimal or System.Int32.
                    .DataType = System.Type.GetType("System.String")
                    ' TextEffect and TextDirection are set explicitly on every style this method
                    ' adds, not only on these.
                    .TextEffect = TextEffectEnum.None
                    .TextDirection = TextDirectionEnum.Horizontal
                    .TextAlign = TextAlignEnum.LeftCenter
                    ' BackColor comes from column 0 and ForeColor from column 1. Swapping the
                    ' table's columns would swap both the colours and the order of the two colour
                    ' parts in the style name.
                    .BackColor = GetColor(CELL_STYLE_COLOR(i, 0))
                    .ForeColor = GetColor(CELL_STYLE_COLOR(i, 1))
                    ' The Output loops differ only in prefix, TextAlign and font. A change to any
                    ' other property has to be repeated in each loop to keep the families alike.
                    .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
                End With
            Next
            ' The Center loop builds the same 30 names with the "Output.Center." prefix and
            ' CenterCenter alignment. Across the five colour loops the count is 30 + 30 + 31 + 30
            ' + 30 = 151 styles, the extra one being the Right loop's style for row 0.
            For i = 1 To maxIndex
                Dim st As CellStyle = pC1FlexGrid.Styles.Add("Output.Center." & CELL_STYLE_COLOR(i, 0) & "." & CELL_STYLE_COLOR(i, 1))
                With st
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = TextEffectEnum.None
                    .TextDirection = TextDirectionEnum.Horizontal
                    .TextAlign = TextAlignEnum.CenterCenter
                    .BackColor = GetColor(CELL_STYLE_COLOR(i, 0))
                    .ForeColor = GetColor(CELL_STYLE_COLOR(i, 1))
                    .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
                End With
            Next
            ' Unlike the other colour loops, this one starts at 0. It therefore also registers
            ' "Output.Right.." for the blank row 0, and both of that style's colours come from
            ' GetColor's Black fallback.
            For i = 0 To maxIndex
                Dim st As CellStyle = pC1FlexGrid.Styles.Add("Output.Right." & CELL_STYLE_COLOR(i, 0) & "." & CELL_STYLE_COLOR(i, 1))
                With st
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = TextEffectEnum.None
                    .TextDirection = TextDirectionEnum.Horizontal
                    .TextAlign = TextAlignEnum.RightCenter
                    .BackColor = GetColor(CELL_STYLE_COLOR(i, 0))
                    .ForeColor = GetColor(CELL_STYLE_COLOR(i, 1))
                    .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
                End With
            Next

            '色(大)のセット
            For i = 1 To maxIndex
                ' The Big colour styles exist only for Center and Left; no Big.Output.Right style
                ' is registered.
                Dim st As CellStyle = pC1FlexGrid.Styles.Add("Big.Output.Center." & CELL_STYLE_COLOR(i, 0) & "." & CELL_STYLE_COLOR(i, 1))
                ' Apart from the prefix, the Big loops copy Output.Center and Output.Left but take
                ' FONT_FAMILY_BIG, FONT_SIZE_BIG and FONT_STYLE_BIG. The same 30 colour pairs
                ' therefore appear again in 11-point bold.
                With st
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = TextEffectEnum.None
                    .TextDirection = TextDirectionEnum.Horizontal
                    .TextAlign = TextAlignEnum.CenterCenter
                    .BackColor = GetColor(CELL_STYLE_COLOR(i, 0))
                    .ForeColor = GetColor(CELL_STYLE_COLOR(i, 1))
                    .Font = New Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
                End With
            Next
            For i = 1 To maxIndex
                ' Row 13, {"Blue", "White"}, gives "Big.Output.Left.Blue.White", left-aligned
                ' white text on blue.
                Dim st As CellStyle = pC1FlexGrid.Styles.Add("Big.Output.Left." & CELL_STYLE_COLOR(i, 0) & "." & CELL_STYLE_COLOR(i, 1))
                With st
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = TextEffectEnum.None
                    .TextDirection = TextDirectionEnum.Horizontal
                    .TextAlign = TextAlignEnum.LeftCenter
                    .BackColor = GetColor(CELL_STYLE_COLOR(i, 0))
                    .ForeColor = GetColor(CELL_STYLE_COLOR(i, 1))
                    .Font = New Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
                End With
            Next

            '入力
            Dim st2 As CellStyle = pC1FlexGrid.Styles.Add("Input.Left.String")
            ' Input.Left.String is white with black text and left-aligned. Among the Input styles,
            ' only this one and the two check box styles are typed as String.
            With st2
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.LeftCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = Color.White
                .ForeColor = Color.Black
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With

            '入力
            Dim st3 As CellStyle = pC1FlexGrid.Styles.Add("Input.Right.Decimal")
            With st3
                ' Only the Decimal and Integer input styles carry a DataType other than String.
                .DataType = System.Type.GetType("System.Decimal")
                .TextEffect = TextEffectEnum.None
                ' Both numeric input styles are right-aligned, while the string input is
                ' left-aligned.
                .TextAlign = TextAlignEnum.RightCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = Color.White
                .ForeColor = Color.Black
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With

            '入力
            Dim st4 As CellStyle = pC1FlexGrid.Styles.Add("Input.Right.Integer")
            With st4
                ' Input.Right.Integer matches Input.Right.Decimal in every property except
                ' DataType.
                .DataType = System.Type.GetType("System.Int32")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.RightCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = Color.White
                .ForeColor = Color.Black
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With

            'ボタン
            Dim st5 As CellStyle = pC1FlexGrid.Styles.Add("NormalBtn")
            ' The button styles keep a String DataType and have no "Input." in their names, so
            ' FlexGrid_BeforeEdit cancels edits on them and a click does not open an editor.
            With st5
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                ' Buttons show a stretched image over a transparent back colour. NormalBtn and
                ' Big.NormalBtn use the same image and differ only in font, as do the two Focus
                ' styles.
                .BackgroundImage = My.Resources.NormalBtn
                ' Stretch scales the image to the whole cell, so the button's shape follows the
                ' cell's width and height.
                .BackgroundImageLayout = ImageAlignEnum.Stretch
                .BackColor = Color.Transparent
                .ForeColor = Color.Black
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With
            ' FocusBtn matches NormalBtn in alignment, font and colours and differs only in its
            ' image. Swapping the two on hover therefore changes the picture without moving the
            ' text.
            Dim st6 As CellStyle = pC1FlexGrid.Styles.Add("FocusBtn")
            With st6
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackgroundImage = My.Resources.FocusBtn
                .BackgroundImageLayout = ImageAlignEnum.Stretch
                .BackColor = Color.Transparent
                .ForeColor = Color.Black
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With

            Dim st7 As CellStyle = pC1FlexGrid.Styles.Add("Big.NormalBtn")
            With st7
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackgroundImage = My.Resources.NormalBtn
                .BackgroundImageLayout = ImageAlignEnum.Stretch
                .BackColor = Color.Transparent
                .ForeColor = Color.Black
                .Font = New Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
            End With
            ' Big.FocusBtn is the style MouseEnterCell assigns to Big.NormalBtn cells, and
            ' OwnerDrawCell gives it the blue outline.
            Dim st8 As CellStyle = pC1FlexGrid.Styles.Add("Big.FocusBtn")
            With st8
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackgroundImage = My.Resources.FocusBtn
                .BackgroundImageLayout = ImageAlignEnum.Stretch
                .BackColor = Color.Transparent
                .ForeColor = Color.Black
                .Font = New Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
            End With

            '削除ボタン
            Dim st9 As CellStyle = pC1FlexGrid.Styles.Add("DelNormalBtn")
            ' DelNormalBtn shows the delete1 image. Its name has no "Input.", so
            ' FlexGrid_BeforeEdit blocks editing on these cells as it does for the other buttons.
            With st9
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                ' The Del and Ref buttons also pair a normal image with a focused one. Their back
                ' colour is LightYellow, and no handler in this module switches between the pair.
                .BackgroundImage = My.Resources.delete1
                .BackgroundImageLayout = ImageAlignEnum.Stretch
                ' Color.LightYellow here is the framework colour (255, 255, 224), not the RGB(255,
                ' 255, 192) that GetColor returns for "LightYellow".
                .BackColor = Color.LightYellow
                ' White text is drawn over the delete image, whereas NormalBtn and FocusBtn use
                ' black.
                .ForeColor = Color.White
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With
            ' DelFocusBtn differs from DelNormalBtn only in its image, delete2, so swapping the
            ' two would not move the text.
            Dim st10 As CellStyle = pC1FlexGrid.Styles.Add("DelFocusBtn")
            With st10
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackgroundImage = My.Resources.delete2
                .BackgroundImageLayout = ImageAlignEnum.Stretch
                .BackColor = Color.LightYellow
                .ForeColor = Color.White
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With

            '参照ボタン
            Dim st11 As CellStyle = pC1FlexGrid.Styles.Add("RefNormalBtn")
            ' RefNormalBtn and RefFocusBtn repeat the Del pair with the ref1 and ref2 images, and
            ' every other property matches the Del styles.
            With st11
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackgroundImage = My.Resources.ref1
                .BackgroundImageLayout = ImageAlignEnum.Stretch
                .BackColor = Color.LightYellow
                .ForeColor = Color.White
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With
            Dim st12 As CellStyle = pC1FlexGrid.Styles.Add("RefFocusBtn")
            With st12
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackgroundImage = My.Resources.ref2
                .BackgroundImageLayout = ImageAlignEnum.Stretch
                .BackColor = Color.LightYellow
                .ForeColor = Color.White
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With

            'チェックボックス
            Dim st13 As CellStyle = pC1FlexGrid.Styles.Add("Input.CheckBox.Checked")
            ' These names contain "Input.", so FlexGrid_BeforeEdit allows these cells to be
            ' edited.
            With st13
                ' The two check box styles are both String-typed and differ only in ForeColor:
                ' Highlight for Checked and ControlText for UnChecked. Nothing in this module
                ' switches a cell between them, so the state shown is whichever of the two styles
                ' the cell was last given.
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.LeftCenter
                .TextDirection = TextDirectionEnum.Horizontal
                ' ImageAlign LeftCenter places any image the cell carries at its left edge,
                ' vertically centred.
                .ImageAlign = ImageAlignEnum.LeftCenter
                ' SystemColors.Control gives these cells the same back colour as the ControlColor
                ' rows of the colour table.
                .BackColor = SystemColors.Control
                .ForeColor = SystemColors.Highlight
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With
            Dim st14 As CellStyle = pC1FlexGrid.Styles.Add("Input.CheckBox.UnChecked")
            With st14
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.LeftCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .ImageAlign = ImageAlignEnum.LeftCenter
                .BackColor = SystemColors.Control
                .ForeColor = SystemColors.ControlText
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With

            'タイトル
            Dim st15 As CellStyle = pC1FlexGrid.Styles.Add("TitleMain")
            ' The four title styles all tile titleBack behind white bold text. They differ in back
            ' colour: MediumPurple for TitleMain, CadetBlue for Big.TitleMain, BlueViolet for
            ' Title and Black for Big.Title.
            With st15
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                ' TitleMain keeps the normal 9-point size in bold. Big.TitleMain uses the same
                ' family at FONT_SIZE_BIG, and the title styles tile titleBack instead of
                ' stretching it.
                .BackgroundImage = My.Resources.titleBack
                .BackgroundImageLayout = ImageAlignEnum.Tile
                .BackColor = Color.MediumPurple
                .ForeColor = Color.White
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
            End With
            Dim st16 As CellStyle = pC1FlexGrid.Styles.Add("Big.TitleMain")
            With st16
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackgroundImage = My.Resources.titleBack
                .BackgroundImageLayout = ImageAlignEnum.Tile
                .BackColor = Color.CadetBlue
                .ForeColor = Color.White
                .Font = New Font(FONT_FAMILY, FONT_SIZE_BIG, FontStyle.Bold)
            End With
            ' Title matches TitleMain in every property except its BlueViolet back colour.
            Dim st17 As CellStyle = pC1FlexGrid.Styles.Add("Title")
            With st17
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackgroundImage = My.Resources.titleBack
                .BackgroundImageLayout = ImageAlignEnum.Tile
                .BackColor = Color.BlueViolet
                .ForeColor = Color.White
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
            End With
            ' Big.Title takes its family from FONT_FAMILY_BIG but its weight from a literal Bold
            ' rather than FONT_STYLE_BIG. Both currently give bold, but changing FONT_STYLE_BIG
            ' would not reach this style.
            Dim st18 As CellStyle = pC1FlexGrid.Styles.Add("Big.Title")
            With st18
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackgroundImage = My.Resources.titleBack
                .BackgroundImageLayout = ImageAlignEnum.Tile
                .BackColor = Color.Black
                .ForeColor = Color.White
                .Font = New Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FontStyle.Bold)
            End With

            ' Big.TitleGrade0, 5 and 6 have the same dark blue and white, so only 1 to 4 look
            ' different. None of the grade styles has a background image.
            Dim st19 As CellStyle = pC1FlexGrid.Styles.Add("Big.TitleGrade0")
            With st19
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = Color.DarkBlue
                .ForeColor = Color.White
                .Font = New Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
            End With

            ' Grades 1 to 4 use Gold, Red, Blue and Yellow backgrounds. The two light ones, Gold
            ' and Yellow, take black text, and Red and Blue take white.
            Dim st20 As CellStyle = pC1FlexGrid.Styles.Add("Big.TitleGrade1")
            With st20
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = Color.Gold
                .ForeColor = Color.Black
                .Font = New Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
            End With

            Dim st21 As CellStyle = pC1FlexGrid.Styles.Add("Big.TitleGrade2")
            With st21
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = Color.Red
                .ForeColor = Color.White
                .Font = New Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
            End With

            Dim st22 As CellStyle = pC1FlexGrid.Styles.Add("Big.TitleGrade3")
            With st22
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = Color.Blue
                .ForeColor = Color.White
                .Font = New Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
            End With

            Dim st23 As CellStyle = pC1FlexGrid.Styles.Add("Big.TitleGrade4")
            With st23
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = Color.Yellow
                .ForeColor = Color.Black
                .Font = New Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
            End With

            ' Grade 5 repeats Grade 0 exactly, as Grade 6 does, so a change to the Grade 0 look
            ' must be repeated in all three to keep them alike.
            Dim st24 As CellStyle = pC1FlexGrid.Styles.Add("Big.TitleGrade5")
            With st24
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = Color.DarkBlue
                .ForeColor = Color.White
                .Font = New Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
            End With

            Dim st25 As CellStyle = pC1FlexGrid.Styles.Add("Big.TitleGrade6")
            With st25
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = Color.DarkBlue
                .ForeColor = Color.White
                .Font = New Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
            End With

            'タイトル寄り
            Dim st26 As CellStyle = pC1FlexGrid.Styles.Add("Big.TitleLeft")
            ' Big.TitleLeft and Big.TitleCenter differ only in TextAlign. They share
            ' Big.TitleGrade0's DarkBlue back colour and, unlike the grade styles, also tile
            ' titleBack.
            With st26
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.LeftCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackgroundImage = My.Resources.titleBack
                .BackgroundImageLayout = ImageAlignEnum.Tile
                .BackColor = Color.DarkBlue
                .ForeColor = Color.White
                .Font = New Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
            End With

            Dim st27 As CellStyle = pC1FlexGrid.Styles.Add("Big.TitleCenter")
            With st27
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackgroundImage = My.Resources.titleBack
                .BackgroundImageLayout = ImageAlignEnum.Tile
                .BackColor = Color.DarkBlue
                .ForeColor = Color.White
                .Font = New Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
            End With

            '・・・・・・・・・・・・・・・・・・・・・・・・
            'レース結果
            '・・・・・・・・・・・・・・・・・・・・・・・・
            '発走時刻
            For i = 0 To UBound(CELL_STYLE_ALIGNMENT)

                ' For each of the three alignments, this registers seven normal and seven Big
                ' post-time styles, 42 in all. Names look like "TimeBefore1On.Center" or
                ' "Big.TimeOver.Right".
                Dim st As CellStyle = pC1FlexGrid.Styles.Add("TimeBefore." & CELL_STYLE_ALIGNMENT(i))
                ' For i = 1 the first name is "TimeBefore.Center" with CenterCenter alignment. The
                ' loop body adds its fourteen styles in the same order for each alignment, so all
                ' fourteen Left styles are added before any Center one.
                With st
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = TextEffectEnum.None
                    ' Only "Left", "Center" and "Right" set TextAlign. An entry added to
                    ' CELL_STYLE_ALIGNMENT without a branch here still gets a style, but with the
                    ' default alignment.
                    If CELL_STYLE_ALIGNMENT(i) = "Left" Then
                        .TextAlign = TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Center" Then
                        .TextAlign = TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Right" Then
                        .TextAlign = TextAlignEnum.RightCenter
                    End If
                    .TextDirection = TextDirectionEnum.Horizontal
                    ' TimeBefore is white with blue text, in the normal 9-point regular font.
                    .BackColor = Color.White
                    .ForeColor = Color.Blue
                    .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
                End With

                '発走時刻
                Dim stOver As CellStyle = pC1FlexGrid.Styles.Add("TimeOver." & CELL_STYLE_ALIGNMENT(i))
                ' TimeOver uses the Control face colour with gray text, so a cell in it looks
                ' dimmed next to TimeBefore.
                With stOver
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = TextEffectEnum.None
                    If CELL_STYLE_ALIGNMENT(i) = "Left" Then
                        .TextAlign = TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Center" Then
                        .TextAlign = TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Right" Then
                        .TextAlign = TextAlignEnum.RightCenter
                    End If
                    .TextDirection = TextDirectionEnum.Horizontal
                    .BackColor = SystemColors.Control
                    .ForeColor = Color.Gray
                    .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
                End With

                'キャンセル
                Dim stCancel As CellStyle = pC1FlexGrid.Styles.Add("TimeCancel." & CELL_STYLE_ALIGNMENT(i))
                ' TimeCancel reverses TimeOver's colours, with a gray back and Control-coloured
                ' text.
                With stCancel
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = TextEffectEnum.None
                    If CELL_STYLE_ALIGNMENT(i) = "Left" Then
                        .TextAlign = TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Center" Then
                        .TextAlign = TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Right" Then
                        .TextAlign = TextAlignEnum.RightCenter
                    End If
                    .TextDirection = TextDirectionEnum.Horizontal
                    .BackColor = Color.Gray
                    .ForeColor = SystemColors.Control
                    .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
                End With

                '発走時刻(2分前・点灯)
                Dim s2 As CellStyle = pC1FlexGrid.Styles.Add("TimeBefore1On." & CELL_STYLE_ALIGNMENT(i))
                ' TimeBefore1On is pink with red text and TimeBefore2On is red with white text, so
                ' level 2's On style is the stronger of the two. This module never switches a cell
                ' between an On and an Off style, so which one shows depends entirely on the style
                ' name the cell is given.
                With s2
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = TextEffectEnum.None
                    If CELL_STYLE_ALIGNMENT(i) = "Left" Then
                        .TextAlign = TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Center" Then
                        .TextAlign = TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Right" Then
                        .TextAlign = TextAlignEnum.RightCenter
                    End If
                    .TextDirection = TextDirectionEnum.Horizontal
                    .BackColor = Color.Pink
                    .ForeColor = Color.Red
                    .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
                End With

                '発走時刻(2分前・消灯)
                Dim s3 As CellStyle = pC1FlexGrid.Styles.Add("TimeBefore1Off." & CELL_STYLE_ALIGNMENT(i))
                ' TimeBefore1Off and TimeBefore2Off share the same white background and red text.
                ' Only the On styles tell the two levels apart, and the Big versions follow the
                ' same rule.
                With s3
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = TextEffectEnum.None
                    If CELL_STYLE_ALIGNMENT(i) = "Left" Then
                        .TextAlign = TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Center" Then
                        .TextAlign = TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Right" Then
                        .TextAlign = TextAlignEnum.RightCenter
                    End If
                    .TextDirection = TextDirectionEnum.Horizontal
                    .BackColor = Color.White
                    .ForeColor = Color.Red
                    .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
                End With

                '発走時刻(3分前・点灯)
                Dim s4 As CellStyle = pC1FlexGrid.Styles.Add("TimeBefore2On." & CELL_STYLE_ALIGNMENT(i))
                With s4
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = TextEffectEnum.None
                    If CELL_STYLE_ALIGNMENT(i) = "Left" Then
                        .TextAlign = TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Center" Then
                        .TextAlign = TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Right" Then
                        .TextAlign = TextAlignEnum.RightCenter
                    End If
                    .TextDirection = TextDirectionEnum.Horizontal
                    .BackColor = Color.Red
                    .ForeColor = Color.White
                    .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
                End With

                '発走時刻(3分前・消灯)
                Dim s5 As CellStyle = pC1FlexGrid.Styles.Add("TimeBefore2Off." & CELL_STYLE_ALIGNMENT(i))
                With s5
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = TextEffectEnum.None
                    If CELL_STYLE_ALIGNMENT(i) = "Left" Then
                        .TextAlign = TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Center" Then
                        .TextAlign = TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Right" Then
                        .TextAlign = TextAlignEnum.RightCenter
                    End If
                    .TextDirection = TextDirectionEnum.Horizontal
                    .BackColor = Color.White
                    .ForeColor = Color.Red
                    .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
                End With

                '-------------------------------------------------------------------------
                '-------------------------------------------------------------------------
                'レース結果(大)
                '-------------------------------------------------------------------------
                '-------------------------------------------------------------------------
                '発走時刻
                Dim stB As CellStyle = pC1FlexGrid.Styles.Add("Big.TimeBefore." & CELL_STYLE_ALIGNMENT(i))
                ' Each Big.Time style copies the colours of the normal style with the same name
                ' after "Big." and changes only the font to FONT_FAMILY_BIG, FONT_SIZE_BIG and
                ' FONT_STYLE_BIG.
                With stB
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = TextEffectEnum.None
                    If CELL_STYLE_ALIGNMENT(i) = "Left" Then
                        .TextAlign = TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Center" Then
                        .TextAlign = TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Right" Then
                        .TextAlign = TextAlignEnum.RightCenter
                    End If
                    .TextDirection = TextDirectionEnum.Horizontal
                    .BackColor = Color.White
                    .ForeColor = Color.Blue
                    .Font = New Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
                End With

                Dim stOverB As CellStyle = pC1FlexGrid.Styles.Add("Big.TimeOver." & CELL_STYLE_ALIGNMENT(i))
                With stOverB
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = TextEffectEnum.None
                    If CELL_STYLE_ALIGNMENT(i) = "Left" Then
                        .TextAlign = TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Center" Then
                        .TextAlign = TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Right" Then
                        .TextAlign = TextAlignEnum.RightCenter
                    End If
                    .TextDirection = TextDirectionEnum.Horizontal
                    .BackColor = SystemColors.Control
                    .ForeColor = Color.Gray
                    .Font = New Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
                End With

                Dim stCancelB As CellStyle = pC1FlexGrid.Styles.Add("Big.TimeCancel." & CELL_STYLE_ALIGNMENT(i))
                With stCancelB
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = TextEffectEnum.None
                    If CELL_STYLE_ALIGNMENT(i) = "Left" Then
                        .TextAlign = TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Center" Then
                        .TextAlign = TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Right" Then
                        .TextAlign = TextAlignEnum.RightCenter
                    End If
                    .TextDirection = TextDirectionEnum.Horizontal
                    .BackColor = Color.Gray
                    .ForeColor = SystemColors.Control
                    .Font = New Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
                End With

                ' For i = 2 this adds "Big.TimeBefore1On.Right": red text on pink, right-aligned,
                ' in 11-point bold.
                Dim s2B As CellStyle = pC1FlexGrid.Styles.Add("Big.TimeBefore1On." & CELL_STYLE_ALIGNMENT(i))
                With s2B
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = TextEffectEnum.None
                    If CELL_STYLE_ALIGNMENT(i) = "Left" Then
                        .TextAlign = TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Center" Then
                        .TextAlign = TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Right" Then
                        .TextAlign = TextAlignEnum.RightCenter
                    End If
                    .TextDirection = TextDirectionEnum.Horizontal
                    .BackColor = Color.Pink
                    .ForeColor = Color.Red
                    .Font = New Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
                End With

                Dim s3B As CellStyle = pC1FlexGrid.Styles.Add("Big.TimeBefore1Off." & CELL_STYLE_ALIGNMENT(i))
                With s3B
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = TextEffectEnum.None
                    If CELL_STYLE_ALIGNMENT(i) = "Left" Then
                        .TextAlign = TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Center" Then
                        .TextAlign = TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Right" Then
                        .TextAlign = TextAlignEnum.RightCenter
                    End If
                    .TextDirection = TextDirectionEnum.Horizontal
                    .BackColor = Color.White
                    .ForeColor = Color.Red
                    .Font = New Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
                End With

                Dim s4B As CellStyle = pC1FlexGrid.Styles.Add("Big.TimeBefore2On." & CELL_STYLE_ALIGNMENT(i))
                With s4B
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = TextEffectEnum.None
                    If CELL_STYLE_ALIGNMENT(i) = "Left" Then
                        .TextAlign = TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Center" Then
                        .TextAlign = TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Right" Then
                        .TextAlign = TextAlignEnum.RightCenter
                    End If
                    .TextDirection = TextDirectionEnum.Horizontal
                    .BackColor = Color.Red
                    .ForeColor = Color.White
                    .Font = New Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
                End With

                Dim s5B As CellStyle = pC1FlexGrid.Styles.Add("Big.TimeBefore2Off." & CELL_STYLE_ALIGNMENT(i))
                With s5B
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = TextEffectEnum.None
                    If CELL_STYLE_ALIGNMENT(i) = "Left" Then
                        .TextAlign = TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Center" Then
                        .TextAlign = TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(i) = "Right" Then
                        .TextAlign = TextAlignEnum.RightCenter
                    End If
                    .TextDirection = TextDirectionEnum.Horizontal
                    .BackColor = Color.White
                    .ForeColor = Color.Red
                    .Font = New Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
                End With

            Next

            '枠番
            Dim i2 As Integer = 1
            ' Do...Loop Until tests after the body, so this runs for 1 to 8 and registers WakuBan1
            ' to WakuBan8. The colours come from KeibaInfo.GetWakuColor, which is passed the
            ' number as text.
            Do
                ' GetWakuColor returns a ColorInfoStruct whose bgColor and frColor become the
                ' style's back and fore colours. It is called once per gate number here and again
                ' in the Big loop, 16 calls in all.
                Dim wk As KeibaCom.KeibaInfo.ColorInfoStruct = KeibaInfo.GetWakuColor(i2.ToString)
                ' i2.ToString gives "1" to "8" with no padding, so the names run from WakuBan1 to
                ' WakuBan8.
                Dim stWaku As CellStyle = pC1FlexGrid.Styles.Add("WakuBan" & i2.ToString)
                With stWaku
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = TextEffectEnum.None
                    .TextAlign = TextAlignEnum.CenterCenter
                    .TextDirection = TextDirectionEnum.Horizontal
                    ' Color is a structure, so the values are copied into the style when it is
                    ' registered. A later change in what GetWakuColor returns does not reach
                    ' styles already added.
                    .BackColor = wk.bgColor
                    .ForeColor = wk.frColor
                    ' The normal gate styles use FONT_SIZE with a literal Bold rather than
                    ' FONT_STYLE, so they are 9-point bold.
                    .Font = New Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
                End With
                i2 += 1
            Loop Until i2 > 8

            '・・・・・・・・・・・・・・・・・・・・・・・・
            'レース結果(大)
            '・・・・・・・・・・・・・・・・・・・・・・・・
            '枠番
            i2 = 1
            ' i2 is reset to 1, so the Big loop covers the same eight numbers and asks
            ' GetWakuColor for the same colours again.
            Do
                Dim wk As KeibaCom.KeibaInfo.ColorInfoStruct = KeibaInfo.GetWakuColor(i2.ToString)
                Dim stWaku As CellStyle = pC1FlexGrid.Styles.Add("Big.WakuBan" & i2.ToString)
                With stWaku
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = TextEffectEnum.None
                    .TextAlign = TextAlignEnum.CenterCenter
                    .TextDirection = TextDirectionEnum.Horizontal
                    .BackColor = wk.bgColor
                    .ForeColor = wk.frColor
                    ' The large gate-number styles use a literal 14-point bold font instead of
                    ' FONT_SIZE_BIG, so changing FONT_SIZE_BIG does not affect them.
                    .Font = New Font(FONT_FAMILY, 14, FontStyle.Bold)
                End With
                i2 += 1
            Loop Until i2 > 8

            '性別
            Dim stSex1 As CellStyle = pC1FlexGrid.Styles.Add("Sex1")
            ' Only Sex1 and Sex2 are registered. Any other number has no style of this family.
            With stSex1
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                ' Sex1 is white on blue and Sex2 white on red, both in the normal 9-point regular
                ' font.
                .BackColor = Color.Blue
                .ForeColor = Color.White
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With

            Dim stSex2 As CellStyle = pC1FlexGrid.Styles.Add("Sex2")
            With stSex2
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = Color.Red
                .ForeColor = Color.White
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With

            '予想・一括条件入力
            '着順 結果未確定
            Dim stChaku As CellStyle = pC1FlexGrid.Styles.Add("Chakujyun")
            ' Chakujyun, with no number, uses the same pale yellow, black text and regular font as
            ' Chakujyun4 to Chakujyun18, so an unnumbered cell looks the same as those.
            With stChaku
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                ' FromOle(RGB(255, 255, 192)) is computed again for each style, but it always
                ' gives the same colour as GetColor("LightYellow").
                .BackColor = ColorTranslator.FromOle(RGB(255, 255, 192))
                .ForeColor = Color.Black
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With

            '着順 1着
            Dim stChaku0 As CellStyle = pC1FlexGrid.Styles.Add("Chakujyun0")
            With stChaku0
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                ' Chakujyun0 uses Color.LightYellow (255, 255, 224), a little paler than the
                ' RGB(255, 255, 192) used for Chakujyun and Chakujyun4 onward.
                .BackColor = Color.LightYellow
                .ForeColor = Color.Black
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With

            '着順 2着-3着
            Dim stChaku1 As CellStyle = pC1FlexGrid.Styles.Add("Chakujyun1")
            With stChaku1
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                ' Numbers 1 to 3 are the only bold entries, with red, blue and yellow backgrounds.
                ' The same three colours are repeated in the Bamei, KishuName and Jyuni families.
                .BackColor = Color.Red
                .ForeColor = Color.White
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
            End With
            Dim stChaku2 As CellStyle = pC1FlexGrid.Styles.Add("Chakujyun2")
            With stChaku2
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = Color.Blue
                .ForeColor = Color.White
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
            End With
            ' Chakujyun3 is the only one of numbers 1 to 3 with black text, because white would be
            ' hard to read on yellow.
            Dim stChaku3 As CellStyle = pC1FlexGrid.Styles.Add("Chakujyun3")
            With stChaku3
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = Color.Yellow
                .ForeColor = Color.Black
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
            End With

            '着順 4着-
            For i = 4 To 18
                ' "Chakujyun" & i gives "Chakujyun4" through "Chakujyun18". With the styles above,
                ' numbers 0 to 18 exist, and no Chakujyun style is registered for 19 or higher.
                Dim stChakuN As CellStyle = pC1FlexGrid.Styles.Add("Chakujyun" & i)
                With stChakuN
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = TextEffectEnum.None
                    .TextAlign = TextAlignEnum.CenterCenter
                    .TextDirection = TextDirectionEnum.Horizontal
                    .BackColor = ColorTranslator.FromOle(RGB(255, 255, 192))
                    .ForeColor = Color.Black
                    .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
                End With
            Next

            '馬名（予想のみ）
            Dim stBamei As CellStyle = pC1FlexGrid.Styles.Add("Bamei")
            ' The Bamei family uses the Chakujyun colours for every number except 0, but it
            ' left-aligns its text.
            With stBamei
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.LeftCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = ColorTranslator.FromOle(RGB(255, 255, 192))
                .ForeColor = Color.Black
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With
            ' Big.Bamei is the only Big style among the Chakujyun, Bamei, KishuName and Jyuni
            ' families, and no numbered Big.Bamei style is registered.
            Dim stBameiB As CellStyle = pC1FlexGrid.Styles.Add("Big.Bamei")
            With stBameiB
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.LeftCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = ColorTranslator.FromOle(RGB(255, 255, 192))
                .ForeColor = Color.Black
                ' Big.Bamei is also set to a literal 14 points in bold, apart from the
                ' FONT_SIZE_BIG styles.
                .Font = New Font(FONT_FAMILY, 14, FontStyle.Bold)
            End With

            '着順 結果未確定
            Dim stBamei0 As CellStyle = pC1FlexGrid.Styles.Add("Bamei0")
            ' Bamei0 has the same colours, font and alignment as Bamei. Likewise KishuName0
            ' matches KishuName, and Jyuni0 matches Jyuni.
            With stBamei0
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.LeftCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = ColorTranslator.FromOle(RGB(255, 255, 192))
                .ForeColor = Color.Black
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With

            '着順 2着-3着
            Dim stBamei1 As CellStyle = pC1FlexGrid.Styles.Add("Bamei1")
            With stBamei1
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.LeftCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = Color.Red
                .ForeColor = Color.White
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
            End With

            Dim stBamei2 As CellStyle = pC1FlexGrid.Styles.Add("Bamei2")
            With stBamei2
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.LeftCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = Color.Blue
                .ForeColor = Color.White
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
            End With

            Dim stBamei3 As CellStyle = pC1FlexGrid.Styles.Add("Bamei3")
            With stBamei3
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.LeftCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = Color.Yellow
                .ForeColor = Color.Black
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
            End With

            '着順 4着-
            For i = 4 To 18
                ' As with Chakujyun, this registers Bamei4 to Bamei18, and nothing above 18.
                Dim stBameiN As CellStyle = pC1FlexGrid.Styles.Add("Bamei" & i)
                With stBameiN
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = TextEffectEnum.None
                    .TextAlign = TextAlignEnum.LeftCenter
                    .TextDirection = TextDirectionEnum.Horizontal
                    .BackColor = ColorTranslator.FromOle(RGB(255, 255, 192))
                    .ForeColor = Color.Black
                    .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
                End With
            Next

            '騎手名
            '着順 結果未確定
            Dim stKishu As CellStyle = pC1FlexGrid.Styles.Add("KishuName")
            ' The KishuName family matches the Bamei family in every property for each suffix:
            ' unnumbered, 0, 1 to 3, and 4 to 18.
            With stKishu
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.LeftCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = ColorTranslator.FromOle(RGB(255, 255, 192))
                .ForeColor = Color.Black
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With

            '着順 1着
            Dim stKishu0 As CellStyle = pC1FlexGrid.Styles.Add("KishuName0")
            ' KishuName0 uses RGB(255, 255, 192) like Bamei0 and Jyuni0. Among the 0 styles, only
            ' Chakujyun0 takes Color.LightYellow.
            With stKishu0
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.LeftCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = ColorTranslator.FromOle(RGB(255, 255, 192))
                .ForeColor = Color.Black
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With

            '着順 2着-3着
            Dim stKishu1 As CellStyle = pC1FlexGrid.Styles.Add("KishuName1")
            With stKishu1
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.LeftCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = Color.Red
                .ForeColor = Color.White
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
            End With

            Dim stKishu2 As CellStyle = pC1FlexGrid.Styles.Add("KishuName2")
            With stKishu2
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.LeftCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = Color.Blue
                .ForeColor = Color.White
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
            End With

            Dim stKishu3 As CellStyle = pC1FlexGrid.Styles.Add("KishuName3")
            With stKishu3
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.LeftCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = Color.Yellow
                .ForeColor = Color.Black
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
            End With

            '着順 4着-
            For i = 4 To 18
                ' This registers KishuName4 to KishuName18, and nothing above 18.
                Dim stKishuN As CellStyle = pC1FlexGrid.Styles.Add("KishuName" & i)
                With stKishuN
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = TextEffectEnum.None
                    .TextAlign = TextAlignEnum.LeftCenter
                    .TextDirection = TextDirectionEnum.Horizontal
                    .BackColor = ColorTranslator.FromOle(RGB(255, 255, 192))
                    .ForeColor = Color.Black
                    .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
                End With
            Next

            '順位（結果のみ）
            Dim st32 As CellStyle = pC1FlexGrid.Styles.Add("Jyuni")
            ' The Jyuni family is centred like Chakujyun and matches it number for number, except
            ' Jyuni0. Jyuni0 keeps the RGB(255, 255, 192) background where Chakujyun0 has
            ' Color.LightYellow.
            With st32
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = ColorTranslator.FromOle(RGB(255, 255, 192))
                .ForeColor = Color.Black
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With

            '着順 結果未確定
            Dim st33 As CellStyle = pC1FlexGrid.Styles.Add("Jyuni0")
            With st33
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = ColorTranslator.FromOle(RGB(255, 255, 192))
                .ForeColor = Color.Black
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With

            '着順 2着-3着
            Dim st34 As CellStyle = pC1FlexGrid.Styles.Add("Jyuni1")
            With st34
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = Color.Red
                .ForeColor = Color.White
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
            End With

            Dim st35 As CellStyle = pC1FlexGrid.Styles.Add("Jyuni2")
            With st35
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = Color.Blue
                .ForeColor = Color.White
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
            End With

            Dim st36 As CellStyle = pC1FlexGrid.Styles.Add("Jyuni3")
            With st36
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = Color.Yellow
                .ForeColor = Color.Black
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
            End With

            For i = 4 To 18
                ' This registers Jyuni4 to Jyuni18, and nothing above 18.
                Dim st37 As CellStyle = pC1FlexGrid.Styles.Add("Jyuni" & i)
                With st37
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = TextEffectEnum.None
                    .TextAlign = TextAlignEnum.CenterCenter
                    .TextDirection = TextDirectionEnum.Horizontal
                    .BackColor = ColorTranslator.FromOle(RGB(255, 255, 192))
                    .ForeColor = Color.Black
                    .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
                End With
            Next

            '開状況
            Dim st29 As CellStyle = pC1FlexGrid.Styles.Add("Kaijyo0")
            ' Only two venue states are registered: Kaijyo0, silver on gray, and Kaijyo1, black on
            ' light green.
            With st29
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = Color.Gray
                .ForeColor = Color.Silver
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With

            ' Kaijyo1 uses Color.LightGreen, the same value GetColor returns for "LightGreen".
            Dim st35B As CellStyle = pC1FlexGrid.Styles.Add("Kaijyo1")
            With st35B
                .DataType = System.Type.GetType("System.String")
                .TextEffect = TextEffectEnum.None
                .TextAlign = TextAlignEnum.CenterCenter
                .TextDirection = TextDirectionEnum.Horizontal
                .BackColor = Color.LightGreen
                .ForeColor = Color.Black
                .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With

            '勝敗式
            Dim i3 As Integer = 1
            ' This registers Kachishiki1 to Kachishiki8. GetKachishikiColor is passed the number
            ' as an Integer, unlike GetWakuColor, which takes text.
            Do
                ' bgColor and frColor of the returned struct become the back and fore colours, as
                ' in the WakuBan loops. Unlike WakuBan, these styles use the normal 9-point
                ' regular font.
                Dim wk As KeibaCom.KeibaInfo.ColorInfoStruct = KeibaInfo.GetKachishikiColor(i3)
                Dim st30 As CellStyle = pC1FlexGrid.Styles.Add("Kachishiki" & i3.ToString)
                With st30
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = TextEffectEnum.None
                    .TextAlign = TextAlignEnum.CenterCenter
                    .TextDirection = TextDirectionEnum.Horizontal
                    .BackColor = wk.bgColor
                    .ForeColor = wk.frColor
                    .Font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
                End With
                ' The test after the increment ends the loop when i3 reaches 9, so Kachishiki8 is
                ' the last style added.
                i3 += 1
            Loop Until i3 > 8

        Catch ex As Exception
            ' Styles are added in a fixed order, so the point of failure decides which ones exist.
            ' An exception from KeibaInfo.GetWakuColor, for instance, leaves every colour, input,
            ' button, title and Time style registered. It also leaves no WakuBan, Sex, Chakujyun,
            ' Bamei, KishuName, Jyuni, Kaijyo or Kachishiki style.
            ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub

End Module
