''' <summary>出走馬データグリッドビュー</summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KeibaRaceCardForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call (disposing True) and
        ' only if the designer container was created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the form's own resources are released even when
        ' components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' None of these fields is initialized here, so DateTime fields start at DateTime.MinValue,
    ''' numeric ones at zero and strings at Nothing.
    ''' </summary>
    Private _NowNow As DateTime
    Private _NowYyyyMMddHHmmss As String
    Private _TimeAlertDiff As Long
    Private _TimeAlertSound1 As Integer
    Private _TimeAlertSound2 As Integer
    Private _Denwashimekiri As String
    Private _DenwaShimekiriDateTime As DateTime
    Private _ShussoTime As String
    Private _ShussoDateTime As DateTime
    Private _Kaisaibi As String
    Private _KaijyoNo As String
    Private _RaceNo As String
    Private _TrackShubetsuCD As String
    Private _TrackShubetsuName As String
    Private _Kyori As String
    ''' <summary>
    ''' These arrays are Nothing until assigned, so check for Nothing before indexing them or
    ''' reading Length.
    ''' </summary>
    Private _Odds As KeibaCom.OddsCom.OddsStruct()
    Private _Kaime As KeibaCom.KaimeCom.KaimeStruct()
    ''' <summary>
    ''' _UmaRace and _UmaRaceKekka share one element type.
    ''' </summary>
    Private _UmaRace As DBAccess.UmaRaceStruct()
    Private _UmaRaceKekka As DBAccess.UmaRaceStruct()
End Class
