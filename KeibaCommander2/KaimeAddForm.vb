Imports KeibaCom.KaimeCom
Imports KeibaCom.DataType

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KaimeAddForm
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declares the fields behind KaimeAddForm's check boxes, plus the form's private state: an
    ''' array of KaimeCom.KaimeStruct and three strings. The check boxes fall into groups by name
    ''' prefix: Nagashi1, Nagashi2, F1Chaku1, F1Chaku2, F1Chaku3, F2Chaku1 and F2Chaku2. Each name
    ''' also carries Umaban and a number suffix, and the suffixes shown run from 10 to 18. Each
    ''' check box is declared WithEvents, so any Handles clause in the class binds to whichever
    ''' CheckBox instance the field holds at that moment.
    ''' </summary>
    Friend WithEvents ChkNagashi1Umaban10 As CheckBox
    ''' <summary>
    ''' Friend makes these fields reachable from any code in the same assembly, not only from this
    ''' form, so other classes can read or change the check state directly.
    ''' </summary>
    Friend WithEvents ChkNagashi2Umaban18 As CheckBox
    Friend WithEvents ChkNagashi2Umaban17 As CheckBox
    Friend WithEvents ChkNagashi2Umaban16 As CheckBox
    Friend WithEvents ChkNagashi2Umaban15 As CheckBox
    Friend WithEvents ChkNagashi2Umaban14 As CheckBox
    Friend WithEvents ChkNagashi2Umaban13 As CheckBox
    Friend WithEvents ChkNagashi2Umaban12 As CheckBox
    Friend WithEvents ChkNagashi2Umaban11 As CheckBox
    Friend WithEvents ChkNagashi2Umaban10 As CheckBox
    ''' <summary>
    ''' Assigning a new CheckBox to one of these WithEvents fields detaches the Handles-bound
    ''' handlers from the old control and attaches them to the new one. Setting a field to Nothing
    ''' leaves the old control with no handlers from this class.
    ''' </summary>
    Friend WithEvents ChkF1Chaku3Umaban18 As CheckBox
    Friend WithEvents ChkF1Chaku3Umaban17 As CheckBox
    Friend WithEvents ChkF1Chaku3Umaban16 As CheckBox
    Friend WithEvents ChkF1Chaku3Umaban15 As CheckBox
    Friend WithEvents ChkF1Chaku3Umaban14 As CheckBox
    Friend WithEvents ChkF1Chaku3Umaban13 As CheckBox
    Friend WithEvents ChkF1Chaku3Umaban12 As CheckBox
    Friend WithEvents ChkF1Chaku3Umaban11 As CheckBox
    Friend WithEvents ChkF1Chaku3Umaban10 As CheckBox
    Friend WithEvents ChkF1Chaku2Umaban18 As CheckBox
    Friend WithEvents ChkF1Chaku2Umaban17 As CheckBox
    Friend WithEvents ChkF1Chaku2Umaban16 As CheckBox
    Friend WithEvents ChkF1Chaku2Umaban15 As CheckBox
    Friend WithEvents ChkF1Chaku2Umaban14 As CheckBox
    Friend WithEvents ChkF1Chaku2Umaban13 As CheckBox
    Friend WithEvents ChkF1Chaku2Umaban12 As CheckBox
    Friend WithEvents ChkF1Chaku2Umaban11 As CheckBox
    Friend WithEvents ChkF1Chaku2Umaban10 As CheckBox
    Friend WithEvents ChkF1Chaku1Umaban18 As CheckBox
    Friend WithEvents ChkF1Chaku1Umaban17 As CheckBox
    Friend WithEvents ChkF1Chaku1Umaban16 As CheckBox
    Friend WithEvents ChkF1Chaku1Umaban15 As CheckBox
    Friend WithEvents ChkF1Chaku1Umaban14 As CheckBox
    Friend WithEvents ChkF1Chaku1Umaban13 As CheckBox
    Friend WithEvents ChkF1Chaku1Umaban12 As CheckBox
    Friend WithEvents ChkF1Chaku1Umaban11 As CheckBox
    Friend WithEvents ChkF1Chaku1Umaban10 As CheckBox
    ''' <summary>
    ''' The F2 prefix has only Chaku1 and Chaku2 groups here, while F1 also has a Chaku3 group. Code
    ''' that loops over the groups of each prefix must not expect a third group under F2.
    ''' </summary>
    Friend WithEvents ChkF2Chaku2Umaban18 As CheckBox
    Friend WithEvents ChkF2Chaku2Umaban17 As CheckBox
    Friend WithEvents ChkF2Chaku2Umaban16 As CheckBox
    Friend WithEvents ChkF2Chaku2Umaban15 As CheckBox
    Friend WithEvents ChkF2Chaku2Umaban14 As CheckBox
    Friend WithEvents ChkF2Chaku2Umaban13 As CheckBox
    Friend WithEvents ChkF2Chaku2Umaban12 As CheckBox
    Friend WithEvents ChkF2Chaku2Umaban11 As CheckBox
    Friend WithEvents ChkF2Chaku2Umaban10 As CheckBox
    Friend WithEvents ChkF2Chaku1Umaban18 As CheckBox
    Friend WithEvents ChkF2Chaku1Umaban17 As CheckBox
    Friend WithEvents ChkF2Chaku1Umaban16 As CheckBox
    Friend WithEvents ChkF2Chaku1Umaban15 As CheckBox
    Friend WithEvents ChkF2Chaku1Umaban14 As CheckBox
    Friend WithEvents ChkF2Chaku1Umaban13 As CheckBox
    Friend WithEvents ChkF2Chaku1Umaban12 As CheckBox
    Friend WithEvents ChkF2Chaku1Umaban11 As CheckBox
    Friend WithEvents ChkF2Chaku1Umaban10 As CheckBox

    ''' <summary>
    ''' This array is declared without bounds, so it is Nothing until it is assigned or ReDim'd.
    ''' Read its Length only after checking it is not Nothing.
    ''' </summary>
    Private _Addkaime() As KeibaCom.KaimeCom.KaimeStruct

    ''' <summary>
    ''' These three strings start as Nothing. Any query built from them needs all three assigned
    ''' first.
    ''' </summary>
    Private _Kaisaibi As String
    Private _KaijyoNo As String
    ''' <summary>
    ''' Because these are Strings rather than numbers, an unassigned field stays Nothing instead of
    ''' defaulting to zero. This lets an unset value be told apart from one that has been stored.
    ''' </summary>
    Private _RaceNo As String

    'DBAccessクラス

End Class
