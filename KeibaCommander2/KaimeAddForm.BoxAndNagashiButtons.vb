' Dialog for adding bet combinations for one race, identified by the date, venue and race number
' strings passed to the constructor. The constructor stores those identifiers, builds the layout,
' and then fills _OddsMoji slots 1 to 8 from the database. Each box or nagashi button runs its
' expansion routine and closes the form with DialogResult.OK only when that routine returns 1. The
' close button closes with DialogResult.No instead. GetAddkaime hands back the _Addkaime array.
Option Explicit On

Partial Friend Class KaimeAddForm
    Inherits System.Windows.Forms.Form


    Public Sub New(ByVal pKaisaibi As String, ByVal pKaijyoNo As String, ByVal pRaceNo As String)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        Me.Icon = My.Resources.softicon
        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        _Kaisaibi = pKaisaibi
        _KaijyoNo = pKaijyoNo
        _RaceNo = pRaceNo
        Call SetGamen_layout_KaimeAdd()

        'オッズを表示するラベルに単勝を表示する場合は
        For i As Integer = 1 To 8
            ' This makes one call per slot. Index 0 of _OddsMoji is never filled.
            _OddsMoji(i) = DBAccess.GetOddsMoji(_Kaisaibi, _KaijyoNo, _RaceNo, i)
        Next i


    End Sub
    Public Function GetAddkaime() As KeibaCom.KaimeCom.KaimeStruct()

        ' This returns the field's array reference, so the caller and the form share the same
        ' array.
        Return _Addkaime

    End Function


    ''' <summary>
    ''' The field initializer runs before the constructor body, so this instance already exists when
    ''' the constructor's odds loop uses it.
    ''' </summary>
    Dim DBAccess As New DBAccess
    Private Sub BtnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _
        BtnClose.Click

        Try
            ' No lets the caller tell a cancel apart from the OK that the expansion buttons set.
            Me.DialogResult = DialogResult.No
            Me.Close()
        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try
    End Sub

    Private Sub BtnBoxTenkai2RT_Click(sender As Object, e As EventArgs) Handles BtnBoxTenkai2RT.Click
        Try

            ' Any return other than 1 leaves the form open with its DialogResult unchanged.
            If BoxTenkai2T() = 1 Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If

        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try
    End Sub

    Private Sub BtnNagashi1Tenkai2RT_Click(sender As Object, e As EventArgs) Handles BtnNagashi1Tenkai2RT.Click
        Try
            ' Only a return of 1 closes the form with OK.
            If Nagashi1Tenkai2T() = 1 Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try
    End Sub

    Private Sub BtnNagashi1Tenkai3RT_Click(sender As Object, e As EventArgs) Handles BtnNagashi1Tenkai3RT.Click
        Try
            If Nagashi1Tenkai3T() = 1 Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If

        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try
    End Sub

    Private Sub BtnNagashi2Tenkai2RT_Click(sender As Object, e As EventArgs) Handles BtnNagashi2Tenkai2RT.Click
        Try
            If Nagashi2Tenkai2T() = 1 Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If

        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try
    End Sub

    Private Sub BtnNagashi2Tenkai3RT_Click(sender As Object, e As EventArgs) Handles BtnNagashi2Tenkai3RT.Click
        Try
            If Nagashi2Tenkai3T() = 1 Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If

        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try
    End Sub

    Private Sub BtnBoxTenkai3RT_Click(sender As Object, e As EventArgs) Handles BtnBoxTenkai3RT.Click
        Try
            If BoxTenkai3T() = 1 Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If

        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' These are the colors for the checked state of a horse number. The unchecked pair below keeps
    ''' black text on a transparent background.
    ''' </summary>
    Dim BGCOLOR_SHABAN_CHKON As System.Drawing.Color = System.Drawing.Color.Yellow
    Dim FRCOLOR_SHABAN_CHKON As System.Drawing.Color = System.Drawing.Color.Black
    Dim BGCOLOR_SHABAN_CHKOFF As System.Drawing.Color = System.Drawing.Color.Transparent
    Dim FRCOLOR_SHABAN_CHKOFF As System.Drawing.Color = System.Drawing.Color.Black

    ''' <summary>
    ''' The upper bound of 8 gives nine elements, 0 to 8, so the constructor's 1 to 8 loop can index
    ''' it directly.
    ''' </summary>
    Dim _OddsMoji(8) As String

End Class
