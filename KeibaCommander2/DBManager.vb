' Defines the schema of the application's local SQLite database and the helpers that open it and
' build SQL from that schema. Each table is a name string paired with a two-dimensional string
' array. Each row of that array holds a key flag ("1" marks a primary-key column), the column
' name, its SQLite type and its NULL or NOT NULL clause. GetTableCreateSqlText, GetSqlInsertCmd,
' GetSqlUpdateCmd and GetSqlDeleteCommand all read those rows, so changing one array changes every
' statement generated from it. CheckCreateTable creates the folder, tables and indexes that the
' other methods expect, and every connection string comes from GetComDBConnectionString.
Option Strict On

Imports System.Data.SQLite

''' <summary>
''' Module members live once per process. The table names, column arrays, path and mode below are
''' Public fields rather than constants, so any code can reassign them, and every statement or
''' connection built after that uses the new value.
''' </summary>
Module DBManager
    '----------------------------------------------------------------------------------------------------
    '                                        定数                                                        |
    '----------------------------------------------------------------------------------------------------
    ''' <summary>データベースの同期モード</summary>
    Public DATABASE_REGISTER_MODE As Integer = 2
    '
    ''' <summary>データベースファイル名</summary>
    Public DATABASE_COMDB_FILENAME As String = My.Application.Info.AssemblyName
    ''' <summary>
    ''' GetComDBConnectionString joins DATABASE_COMDB_FILENAME, a dot and this extension. With an
    ''' assembly named X, the database file is X.db inside DataBasePath.
    ''' </summary>
    Public DATABASE_EXTENSION As String = "db"

    ''' <summary>
    ''' The folder is under the machine-wide CommonApplicationData folder, not a per-user one, so
    ''' every Windows account on the machine opens the same file; it resolves to
    ''' &lt;CommonApplicationData&gt;\&lt;assembly name&gt;\DataBase. The value has no trailing
    ''' separator, so GetComDBConnectionString adds one before the file name. CheckCreateTable
    ''' creates this folder when it is missing, and SQLite does not create missing folders when it
    ''' opens a file.
    ''' </summary>
    Public DataBasePath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" _
                                                      & My.Application.Info.AssemblyName & "\" & "DataBase"

    'JV-Linkテーブル名

    ''' <summary>成績検索時に使用 最新データの読み込みが完了している年月日を記憶する</summary>
    Public TABLE_JVDATA_ADMIN As String = "JVDATA_ADMIN"
    ''' <summary>TABLE_JVDATA_ADMINの列定義</summary>
    Public COL_JVDATA_ADMIN(,) As String = {
        {"1", "DataSpec", "TEXT", "NOT NULL", ""},
        {"0", "LastTime", "TEXT", "NOT NULL", ""}
    }
    ''' <summary>当日の開催一覧を格納する</summary>
    Public TABLE_SCHEDULE As String = "SCHEDULE"
    ''' <summary>TABLE_SCHEDULEの列定義</summary>
    Public COL_SCHEDULE(,) As String = {
        {"0", "DataKbn", "TEXT", "NOT NULL", ""},
        {"0", "MakeDate", "TEXT", "NOT NULL", ""},
        {"1", "Kaisaibiyyyy", "TEXT", "NOT NULL", ""},
        {"1", "Kaisaibimmdd", "TEXT", "NOT NULL", ""},
        {"1", "Kaisaibi", "TEXT", "NOT NULL", ""},
        {"1", "KaijyoNo", "TEXT", "NOT NULL", ""},
        {"1", "KaijyoKai", "TEXT", "NOT NULL", ""},
        {"1", "KaijyoNichime", "TEXT", "NOT NULL", ""},
        {"0", "YoubiCd", "TEXT", "NULL", ""},
        {"0", "JyushoAnnai", "TEXT", "NULL", ""}
    }
    ''' <summary>当日の基底レース情報を格納する</summary>
    Public TABLE_RACE As String = "RACE"
    ''' <summary>TABLE_RACEの列定義</summary>
    Public COL_RACE(,) As String = {
        {"0", "DataKbn", "TEXT", "NOT NULL", ""},
        {"0", "MakeDate", "TEXT", "NOT NULL", ""},
        {"1", "Kaisaibiyyyy", "TEXT", "NOT NULL", ""},
        {"1", "Kaisaibimmdd", "TEXT", "NOT NULL", ""},
        {"1", "Kaisaibi", "TEXT", "NOT NULL", ""},
        {"1", "KaijyoNo", "TEXT", "NOT NULL", ""},
        {"1", "KaijyoKai", "TEXT", "NOT NULL", ""},
        {"1", "KaijyoNichime", "TEXT", "NOT NULL", ""},
        {"1", "RaceNo", "TEXT", "NOT NULL", ""},
        {"0", "YoubiCd", "TEXT", "NULL", ""},
        {"0", "TokubetsuKyosoBango", "TEXT", "NULL", ""},
        {"0", "KyosoMeiHondai", "TEXT", "NULL", ""},
        {"0", "KyosoMeiFukudai", "TEXT", "NULL", ""},
        {"0", "KyosoMeiKakko", "TEXT", "NULL", ""},
        {"0", "KyosoMeiHondaiEng", "TEXT", "NULL", ""},
        {"0", "KyosoMeiFukudaiEng", "TEXT", "NULL", ""},
        {"0", "KyosoMeiKakkoEng", "TEXT", "NULL", ""},
        {"0", "KyosoMeiRyakusho10", "TEXT", "NULL", ""},
        {"0", "KyosoMeiRyakusho6", "TEXT", "NULL", ""},
        {"0", "KyosoMeiRyakusho3", "TEXT", "NULL", ""},
        {"0", "KyosoMeiKbn", "TEXT", "NULL", ""},
        {"0", "JyushoKai", "TEXT", "NULL", ""},
        {"0", "GradeCd", "TEXT", "NULL", ""},
        {"0", "KyosoShubetuCd", "TEXT", "NULL", ""},
        {"0", "KyosoKigoCd", "TEXT", "NULL", ""},
        {"0", "JyuryoShubetsuCd", "TEXT", "NULL", ""},
        {"0", "KyosoJyokenCd2", "TEXT", "NULL", ""},
        {"0", "KyosoJyokenCd3", "TEXT", "NULL", ""},
        {"0", "KyosoJyokenCd4", "TEXT", "NULL", ""},
        {"0", "KyosoJyokenCd5", "TEXT", "NULL", ""},
        {"0", "KyosoJyokenCdSaijyakunen", "TEXT", "NULL", ""},
        {"0", "KyosoJyokenMeisho", "TEXT", "NULL", ""},
        {"0", "Kyori", "TEXT", "NULL", ""},
        {"0", "TrackCd", "TEXT", "NULL", ""},
        {"0", "CorseKbn", "TEXT", "NULL", ""},
        {"0", "Honshokin", "TEXT", "NULL", ""},
        {"0", "Fukushokin", "TEXT", "NULL", ""},
        {"0", "HassoTime", "TEXT", "NULL", ""},
        {"0", "HassoTimeBefore", "TEXT", "NULL", ""},
        {"0", "TorokuTosu", "TEXT", "NULL", ""},
        {"0", "ShussoTosu", "TEXT", "NULL", ""},
        {"0", "NyusenTosu", "TEXT", "NULL", ""},
        {"0", "TenkoCD", "TEXT", "NULL", ""},
        {"0", "ShibaBabaCd", "TEXT", "NULL", ""},
        {"0", "DirtBabaCd", "TEXT", "NULL", ""},
        {"0", "LapTime", "TEXT", "NULL", ""},
        {"0", "ShogaiMileTime", "TEXT", "NULL", ""},
        {"0", "Mae3HaronTime", "TEXT", "NULL", ""},
        {"0", "Mae4HaronTime", "TEXT", "NULL", ""},
        {"0", "Ato3HaronTime", "TEXT", "NULL", ""},
        {"0", "Ato4HaronTime", "TEXT", "NULL", ""},
        {"0", "Corner1Tsuka", "TEXT", "NULL", ""},
        {"0", "Corner2Tsuka", "TEXT", "NULL", ""},
        {"0", "Corner3Tsuka", "TEXT", "NULL", ""},
        {"0", "Corner4Tsuka", "TEXT", "NULL", ""},
        {"0", "RecordKoshinKbn", "TEXT", "NULL", ""},
        {"0", "RaceReserveTEXT1", "TEXT", "NULL", ""},
        {"0", "RaceReserveTEXT2", "TEXT", "NULL", ""},
        {"0", "RaceReserveTEXT3", "TEXT", "NULL", ""},
        {"0", "RaceReserveTEXT4", "TEXT", "NULL", ""},
        {"0", "RaceReserveTEXT5", "TEXT", "NULL", ""},
        {"0", "RaceReserveTEXT6", "TEXT", "NULL", ""},
        {"0", "RaceReserveTEXT7", "TEXT", "NULL", ""},
        {"0", "RaceReserveTEXT8", "TEXT", "NULL", ""},
        {"0", "RaceReserveTEXT9", "TEXT", "NULL", ""},
        {"0", "RaceReserveTEXT10", "TEXT", "NULL", ""},
        {"0", "RaceReserveNum1", "REAL", "NULL", ""},
        {"0", "RaceReserveNum2", "REAL", "NULL", ""},
        {"0", "RaceReserveNum3", "REAL", "NULL", ""},
        {"0", "RaceReserveNum4", "REAL", "NULL", ""},
        {"0", "RaceReserveNum5", "REAL", "NULL", ""},
        {"0", "RaceReserveNum6", "REAL", "NULL", ""},
        {"0", "RaceReserveNum7", "REAL", "NULL", ""},
        {"0", "RaceReserveNum8", "REAL", "NULL", ""},
        {"0", "RaceReserveNum9", "REAL", "NULL", ""},
        {"0", "RaceReserveNum10", "REAL", "NULL", ""},
        {"0", "IndexData1", "REAL", "NULL", ""},
        {"0", "IndexData2", "REAL", "NULL", ""},
        {"0", "IndexData3", "REAL", "NULL", ""},
        {"0", "IndexData4", "REAL", "NULL", ""},
        {"0", "IndexData5", "REAL", "NULL", ""},
        {"0", "IndexData6", "REAL", "NULL", ""},
        {"0", "IndexData7", "REAL", "NULL", ""},
        {"0", "IndexData8", "REAL", "NULL", ""},
        {"0", "IndexData9", "REAL", "NULL", ""},
        {"0", "IndexData10", "REAL", "NULL", ""},
        {"0", "TorikomiFlg1", "REAL", "NULL", ""},
        {"0", "TorikomiFlg2", "REAL", "NULL", ""},
        {"0", "TorikomiFlg3", "REAL", "NULL", ""},
        {"0", "TorikomiFlg4", "REAL", "NULL", ""},
        {"0", "TorikomiFlg5", "REAL", "NULL", ""},
        {"0", "TorikomiFlg6", "REAL", "NULL", ""},
        {"0", "TorikomiFlg7", "REAL", "NULL", ""},
        {"0", "TorikomiFlg8", "REAL", "NULL", ""},
        {"0", "TorikomiFlg9", "REAL", "NULL", ""},
        {"0", "TorikomiFlg10", "REAL", "NULL", ""}
    }
    ''' <summary>当日の競走馬別レース情報を格納する</summary>
    Public TABLE_UMA_RACE As String = "UMA_RACE"
    ''' <summary>TABLE_UMA_RACEの列定義</summary>
    Public COL_UMA_RACE(,) As String = {
        {"0", "DataKbn", "TEXT", "NOT NULL", ""},
        {"0", "MakeDate", "TEXT", "NOT NULL", ""},
        {"1", "Kaisaibi", "TEXT", "NOT NULL", ""},
        {"1", "KaijyoNo", "TEXT", "NOT NULL", ""},
        {"1", "RaceNo", "TEXT", "NOT NULL", ""},
        {"1", "Umaban", "TEXT", "NOT NULL", ""},
        {"1", "KettoNo", "TEXT", "NOT NULL", ""},
        {"0", "Wakuban", "TEXT", "NULL", ""},
        {"0", "Bamei", "TEXT", "NULL", ""},
        {"0", "UmaKigoCd", "TEXT", "NULL", ""},
        {"0", "SexCd", "TEXT", "NULL", ""},
        {"0", "HinshuCd", "TEXT", "NULL", ""},
        {"0", "KeiroCd", "TEXT", "NULL", ""},
        {"0", "Barei", "TEXT", "NULL", ""},
        {"0", "TozaiCd", "TEXT", "NULL", ""},
        {"0", "ChokyoshiCd", "TEXT", "NULL", ""},
        {"0", "ChokyoshiRyakusho", "TEXT", "NULL", ""},
        {"0", "BanushiCd", "TEXT", "NULL", ""},
        {"0", "BanushiName", "TEXT", "NULL", ""},
        {"0", "Fukushoku", "TEXT", "NULL", ""},
        {"0", "Futan", "TEXT", "NULL", ""},
        {"0", "FutanBefore", "TEXT", "NULL", ""},
        {"0", "Blinker", "TEXT", "NULL", ""},
        {"0", "KishuCd", "TEXT", "NULL", ""},
        {"0", "KishuCdBefore", "TEXT", "NULL", ""},
        {"0", "KishuRyakusho", "TEXT", "NULL", ""},
        {"0", "KishuRyakushoBefore", "TEXT", "NULL", ""},
        {"0", "MinaraiCd", "TEXT", "NULL", ""},
        {"0", "MinaraiCdBefore", "TEXT", "NULL", ""},
        {"0", "BaTaijyu", "TEXT", "NULL", ""},
        {"0", "ZogenFugo", "TEXT", "NULL", ""},
        {"0", "ZogenSa", "TEXT", "NULL", ""},
        {"0", "IjyoCd", "TEXT", "NULL", ""},
        {"0", "NyusenJyuni", "TEXT", "NULL", ""},
        {"0", "KakuteiJyuni", "TEXT", "NULL", ""},
        {"0", "DochakuKbn", "TEXT", "NULL", ""},
        {"0", "DochakuTosu", "TEXT", "NULL", ""},
        {"0", "SohaTime", "TEXT", "NULL", ""},
        {"0", "ChakusaCd", "TEXT", "NULL", ""},
        {"0", "ChakusaCdP", "TEXT", "NULL", ""},
        {"0", "ChakusaCdPP", "TEXT", "NULL", ""},
        {"0", "Jyuni1c", "TEXT", "NULL", ""},
        {"0", "Jyuni2c", "TEXT", "NULL", ""},
        {"0", "Jyuni3c", "TEXT", "NULL", ""},
        {"0", "Jyuni4c", "TEXT", "NULL", ""},
        {"0", "OddsTan", "TEXT", "NULL", ""},
        {"0", "OddsTanNinki", "TEXT", "NULL", ""},
        {"0", "Honshokin", "TEXT", "NULL", ""},
        {"0", "Fukashokin", "TEXT", "NULL", ""},
        {"0", "Ato4HaronTime", "TEXT", "NULL", ""},
        {"0", "Ato3HaronTime", "TEXT", "NULL", ""},
        {"0", "KettoNum1", "TEXT", "NULL", ""},
        {"0", "Bamei1", "TEXT", "NULL", ""},
        {"0", "KettoNum2", "TEXT", "NULL", ""},
        {"0", "Bamei2", "TEXT", "NULL", ""},
        {"0", "KettoNum3", "TEXT", "NULL", ""},
        {"0", "Bamei3", "TEXT", "NULL", ""},
        {"0", "TimeDiff", "TEXT", "NULL", ""},
        {"0", "RecordKoshinKbn", "TEXT", "NULL", ""},
        {"0", "DMKbn", "TEXT", "NULL", ""},
        {"0", "DMTime", "TEXT", "NULL", ""},
        {"0", "DMGosaP", "TEXT", "NULL", ""},
        {"0", "DMGosaM", "TEXT", "NULL", ""},
        {"0", "DMJyuni", "TEXT", "NULL", ""},
        {"0", "KyakushitsuKbn", "TEXT", "NULL", ""},
        {"0", "HanshokuNo1", "TEXT", "NULL", ""},
        {"0", "HanshokuBamei1", "TEXT", "NULL", ""},
        {"0", "HanshokuNo2", "TEXT", "NULL", ""},
        {"0", "HanshokuBamei2", "TEXT", "NULL", ""},
        {"0", "HanshokuNo3", "TEXT", "NULL", ""},
        {"0", "HanshokuBamei3", "TEXT", "NULL", ""},
        {"0", "HanshokuNo4", "TEXT", "NULL", ""},
        {"0", "HanshokuBamei4", "TEXT", "NULL", ""},
        {"0", "HanshokuNo5", "TEXT", "NULL", ""},
        {"0", "HanshokuBamei5", "TEXT", "NULL", ""},
        {"0", "HanshokuNo6", "TEXT", "NULL", ""},
        {"0", "HanshokuBamei6", "TEXT", "NULL", ""},
        {"0", "HanshokuNo7", "TEXT", "NULL", ""},
        {"0", "HanshokuBamei7", "TEXT", "NULL", ""},
        {"0", "HanshokuNo8", "TEXT", "NULL", ""},
        {"0", "HanshokuBamei8", "TEXT", "NULL", ""},
        {"0", "HanshokuNo9", "TEXT", "NULL", ""},
        {"0", "HanshokuBamei9", "TEXT", "NULL", ""},
        {"0", "HanshokuNo10", "TEXT", "NULL", ""},
        {"0", "HanshokuBamei10", "TEXT", "NULL", ""},
        {"0", "HanshokuNo11", "TEXT", "NULL", ""},
        {"0", "HanshokuBamei11", "TEXT", "NULL", ""},
        {"0", "HanshokuNo12", "TEXT", "NULL", ""},
        {"0", "HanshokuBamei12", "TEXT", "NULL", ""},
        {"0", "HanshokuNo13", "TEXT", "NULL", ""},
        {"0", "HanshokuBamei13", "TEXT", "NULL", ""},
        {"0", "HanshokuNo14", "TEXT", "NULL", ""},
        {"0", "HanshokuBamei14", "TEXT", "NULL", ""},
        {"0", "ZensoKishuCd", "TEXT", "NULL", ""},
        {"0", "ZensoKaisaibi", "TEXT", "NULL", ""},
        {"0", "UmaRaceReserveTEXT1", "TEXT", "NULL", ""},
        {"0", "UmaRaceReserveTEXT2", "TEXT", "NULL", ""},
        {"0", "UmaRaceReserveTEXT3", "TEXT", "NULL", ""},
        {"0", "UmaRaceReserveTEXT4", "TEXT", "NULL", ""},
        {"0", "UmaRaceReserveTEXT5", "TEXT", "NULL", ""},
        {"0", "UmaRaceReserveTEXT6", "TEXT", "NULL", ""},
        {"0", "UmaRaceReserveTEXT7", "TEXT", "NULL", ""},
        {"0", "UmaRaceReserveTEXT8", "TEXT", "NULL", ""},
        {"0", "UmaRaceReserveTEXT9", "TEXT", "NULL", ""},
        {"0", "UmaRaceReserveTEXT10", "TEXT", "NULL", ""},
        {"0", "UmaRaceReserveNum1", "REAL", "NULL", ""},
        {"0", "UmaRaceReserveNum2", "REAL", "NULL", ""},
        {"0", "UmaRaceReserveNum3", "REAL", "NULL", ""},
        {"0", "UmaRaceReserveNum4", "REAL", "NULL", ""},
        {"0", "UmaRaceReserveNum5", "REAL", "NULL", ""},
        {"0", "UmaRaceReserveNum6", "REAL", "NULL", ""},
        {"0", "UmaRaceReserveNum7", "REAL", "NULL", ""},
        {"0", "UmaRaceReserveNum8", "REAL", "NULL", ""},
        {"0", "UmaRaceReserveNum9", "REAL", "NULL", ""},
        {"0", "UmaRaceReserveNum10", "REAL", "NULL", ""},
        {"0", "YosoOdds", "REAL", "NULL", ""},
        {"0", "IndexData1", "REAL", "NULL", ""},
        {"0", "IndexData2", "REAL", "NULL", ""},
        {"0", "IndexData3", "REAL", "NULL", ""},
        {"0", "IndexData4", "REAL", "NULL", ""},
        {"0", "IndexData5", "REAL", "NULL", ""},
        {"0", "IndexData6", "REAL", "NULL", ""},
        {"0", "IndexData7", "REAL", "NULL", ""},
        {"0", "IndexData8", "REAL", "NULL", ""},
        {"0", "IndexData9", "REAL", "NULL", ""},
        {"0", "IndexData10", "REAL", "NULL", ""},
        {"0", "YosoOddsJyuni", "REAL", "NULL", ""},
        {"0", "Jyuni1", "REAL", "NULL", ""},
        {"0", "Jyuni2", "REAL", "NULL", ""},
        {"0", "Jyuni3", "REAL", "NULL", ""},
        {"0", "Jyuni4", "REAL", "NULL", ""},
        {"0", "Jyuni5", "REAL", "NULL", ""},
        {"0", "Jyuni6", "REAL", "NULL", ""},
        {"0", "Jyuni7", "REAL", "NULL", ""},
        {"0", "Jyuni8", "REAL", "NULL", ""},
        {"0", "Jyuni9", "REAL", "NULL", ""},
        {"0", "Jyuni10", "REAL", "NULL", ""},
        {"0", "YosoOddsTorikomiFlg", "REAL", "NULL", ""},
        {"0", "TorikomiFlg1", "REAL", "NULL", ""},
        {"0", "TorikomiFlg2", "REAL", "NULL", ""},
        {"0", "TorikomiFlg3", "REAL", "NULL", ""},
        {"0", "TorikomiFlg4", "REAL", "NULL", ""},
        {"0", "TorikomiFlg5", "REAL", "NULL", ""},
        {"0", "TorikomiFlg6", "REAL", "NULL", ""},
        {"0", "TorikomiFlg7", "REAL", "NULL", ""},
        {"0", "TorikomiFlg8", "REAL", "NULL", ""},
        {"0", "TorikomiFlg9", "REAL", "NULL", ""},
        {"0", "TorikomiFlg10", "REAL", "NULL", ""},
        {"0", "FlgA", "TEXT", "NULL", ""},
        {"0", "FlgB", "TEXT", "NULL", ""},
        {"0", "FlgC", "TEXT", "NULL", ""}
    }

    ''' <summary>成績検索などで使用する開催結果を格納するテーブル（払戻は発表がある場合のみ）</summary>
    Public TABLE_HARAI As String = "HARAI"
    ''' <summary>TABLE_HARAIの列定義</summary>
    Public COL_HARAI(,) As String = {
        {"0", "DataKbn", "TEXT", "NOT NULL", ""},
        {"0", "MakeDate", "TEXT", "NOT NULL", ""},
        {"1", "Kaisaibi", "TEXT", "NOT NULL", ""},
        {"1", "KaijyoNo", "TEXT", "NOT NULL", ""},
        {"1", "RaceNo", "TEXT", "NOT NULL", ""},
        {"0", "TorokuTosu", "TEXT", "NULL", ""},
        {"0", "ShussoTosu", "TEXT", "NULL", ""},
        {"0", "FuseiritsuFlag1", "TEXT", "NULL", ""},
        {"0", "FuseiritsuFlag2", "TEXT", "NULL", ""},
        {"0", "FuseiritsuFlag3", "TEXT", "NULL", ""},
        {"0", "FuseiritsuFlag4", "TEXT", "NULL", ""},
        {"0", "FuseiritsuFlag5", "TEXT", "NULL", ""},
        {"0", "FuseiritsuFlag6", "TEXT", "NULL", ""},
        {"0", "FuseiritsuFlag7", "TEXT", "NULL", ""},
        {"0", "FuseiritsuFlag8", "TEXT", "NULL", ""},
        {"0", "TokubaraiFlag1", "TEXT", "NULL", ""},
        {"0", "TokubaraiFlag2", "TEXT", "NULL", ""},
        {"0", "TokubaraiFlag3", "TEXT", "NULL", ""},
        {"0", "TokubaraiFlag4", "TEXT", "NULL", ""},
        {"0", "TokubaraiFlag5", "TEXT", "NULL", ""},
        {"0", "TokubaraiFlag6", "TEXT", "NULL", ""},
        {"0", "TokubaraiFlag7", "TEXT", "NULL", ""},
        {"0", "TokubaraiFlag8", "TEXT", "NULL", ""},
        {"0", "HenkanFlag1", "TEXT", "NULL", ""},
        {"0", "HenkanFlag2", "TEXT", "NULL", ""},
        {"0", "HenkanFlag3", "TEXT", "NULL", ""},
        {"0", "HenkanFlag4", "TEXT", "NULL", ""},
        {"0", "HenkanFlag5", "TEXT", "NULL", ""},
        {"0", "HenkanFlag6", "TEXT", "NULL", ""},
        {"0", "HenkanFlag7", "TEXT", "NULL", ""},
        {"0", "HenkanFlag8", "TEXT", "NULL", ""},
        {"0", "HenkanUma1", "TEXT", "NULL", ""},
        {"0", "HenkanUma2", "TEXT", "NULL", ""},
        {"0", "HenkanUma3", "TEXT", "NULL", ""},
        {"0", "HenkanUma4", "TEXT", "NULL", ""},
        {"0", "HenkanUma5", "TEXT", "NULL", ""},
        {"0", "HenkanUma6", "TEXT", "NULL", ""},
        {"0", "HenkanUma7", "TEXT", "NULL", ""},
        {"0", "HenkanUma8", "TEXT", "NULL", ""},
        {"0", "HenkanUma9", "TEXT", "NULL", ""},
        {"0", "HenkanUma10", "TEXT", "NULL", ""},
        {"0", "HenkanUma11", "TEXT", "NULL", ""},
        {"0", "HenkanUma12", "TEXT", "NULL", ""},
        {"0", "HenkanUma13", "TEXT", "NULL", ""},
        {"0", "HenkanUma14", "TEXT", "NULL", ""},
        {"0", "HenkanUma15", "TEXT", "NULL", ""},
        {"0", "HenkanUma16", "TEXT", "NULL", ""},
        {"0", "HenkanUma17", "TEXT", "NULL", ""},
        {"0", "HenkanUma18", "TEXT", "NULL", ""},
        {"0", "HenkanUma19", "TEXT", "NULL", ""},
        {"0", "HenkanUma20", "TEXT", "NULL", ""},
        {"0", "HenkanUma21", "TEXT", "NULL", ""},
        {"0", "HenkanUma22", "TEXT", "NULL", ""},
        {"0", "HenkanUma23", "TEXT", "NULL", ""},
        {"0", "HenkanUma24", "TEXT", "NULL", ""},
        {"0", "HenkanUma25", "TEXT", "NULL", ""},
        {"0", "HenkanUma26", "TEXT", "NULL", ""},
        {"0", "HenkanUma27", "TEXT", "NULL", ""},
        {"0", "HenkanUma28", "TEXT", "NULL", ""},
        {"0", "HenkanWaku1", "TEXT", "NULL", ""},
        {"0", "HenkanWaku2", "TEXT", "NULL", ""},
        {"0", "HenkanWaku3", "TEXT", "NULL", ""},
        {"0", "HenkanWaku4", "TEXT", "NULL", ""},
        {"0", "HenkanWaku5", "TEXT", "NULL", ""},
        {"0", "HenkanWaku6", "TEXT", "NULL", ""},
        {"0", "HenkanWaku7", "TEXT", "NULL", ""},
        {"0", "HenkanWaku8", "TEXT", "NULL", ""},
        {"0", "HenkanDoWaku1", "TEXT", "NULL", ""},
        {"0", "HenkanDoWaku2", "TEXT", "NULL", ""},
        {"0", "HenkanDoWaku3", "TEXT", "NULL", ""},
        {"0", "HenkanDoWaku4", "TEXT", "NULL", ""},
        {"0", "HenkanDoWaku5", "TEXT", "NULL", ""},
        {"0", "HenkanDoWaku6", "TEXT", "NULL", ""},
        {"0", "HenkanDoWaku7", "TEXT", "NULL", ""},
        {"0", "HenkanDoWaku8", "TEXT", "NULL", ""},
        {"0", "PayTanshoUmaban1", "TEXT", "NULL", ""},
        {"0", "PayTanshoPay1", "TEXT", "NULL", ""},
        {"0", "PayTanshoNinki1", "TEXT", "NULL", ""},
        {"0", "PayTanshoUmaban2", "TEXT", "NULL", ""},
        {"0", "PayTanshoPay2", "TEXT", "NULL", ""},
        {"0", "PayTanshoNinki2", "TEXT", "NULL", ""},
        {"0", "PayTanshoUmaban3", "TEXT", "NULL", ""},
        {"0", "PayTanshoPay3", "TEXT", "NULL", ""},
        {"0", "PayTanshoNinki3", "TEXT", "NULL", ""},
        {"0", "PayFukushoUmaban1", "TEXT", "NULL", ""},
        {"0", "PayFukushoPay1", "TEXT", "NULL", ""},
        {"0", "PayFukushoNinki1", "TEXT", "NULL", ""},
        {"0", "PayFukushoUmaban2", "TEXT", "NULL", ""},
        {"0", "PayFukushoPay2", "TEXT", "NULL", ""},
        {"0", "PayFukushoNinki2", "TEXT", "NULL", ""},
        {"0", "PayFukushoUmaban3", "TEXT", "NULL", ""},
        {"0", "PayFukushoPay3", "TEXT", "NULL", ""},
        {"0", "PayFukushoNinki3", "TEXT", "NULL", ""},
        {"0", "PayFukushoUmaban4", "TEXT", "NULL", ""},
        {"0", "PayFukushoPay4", "TEXT", "NULL", ""},
        {"0", "PayFukushoNinki4", "TEXT", "NULL", ""},
        {"0", "PayFukushoUmaban5", "TEXT", "NULL", ""},
        {"0", "PayFukushoPay5", "TEXT", "NULL", ""},
        {"0", "PayFukushoNinki5", "TEXT", "NULL", ""},
        {"0", "PayWakurenKumi1", "TEXT", "NULL", ""},
        {"0", "PayWakurenPay1", "TEXT", "NULL", ""},
        {"0", "PayWakurenNinki1", "TEXT", "NULL", ""},
        {"0", "PayWakurenKumi2", "TEXT", "NULL", ""},
        {"0", "PayWakurenPay2", "TEXT", "NULL", ""},
        {"0", "PayWakurenNinki2", "TEXT", "NULL", ""},
        {"0", "PayWakurenKumi3", "TEXT", "NULL", ""},
        {"0", "PayWakurenPay3", "TEXT", "NULL", ""},
        {"0", "PayWakurenNinki3", "TEXT", "NULL", ""},
        {"0", "PayUmarenKumi1", "TEXT", "NULL", ""},
        {"0", "PayUmarenPay1", "TEXT", "NULL", ""},
        {"0", "PayUmarenNinki1", "TEXT", "NULL", ""},
        {"0", "PayUmarenKumi2", "TEXT", "NULL", ""},
        {"0", "PayUmarenPay2", "TEXT", "NULL", ""},
        {"0", "PayUmarenNinki2", "TEXT", "NULL", ""},
        {"0", "PayUmarenKumi3", "TEXT", "NULL", ""},
        {"0", "PayUmarenPay3", "TEXT", "NULL", ""},
        {"0", "PayUmarenNinki3", "TEXT", "NULL", ""},
        {"0", "PayWideKumi1", "TEXT", "NULL", ""},
        {"0", "PayWidePay1", "TEXT", "NULL", ""},
        {"0", "PayWideNinki1", "TEXT", "NULL", ""},
        {"0", "PayWideKumi2", "TEXT", "NULL", ""},
        {"0", "PayWidePay2", "TEXT", "NULL", ""},
        {"0", "PayWideNinki2", "TEXT", "NULL", ""},
        {"0", "PayWideKumi3", "TEXT", "NULL", ""},
        {"0", "PayWidePay3", "TEXT", "NULL", ""},
        {"0", "PayWideNinki3", "TEXT", "NULL", ""},
        {"0", "PayWideKumi4", "TEXT", "NULL", ""},
        {"0", "PayWidePay4", "TEXT", "NULL", ""},
        {"0", "PayWideNinki4", "TEXT", "NULL", ""},
        {"0", "PayWideKumi5", "TEXT", "NULL", ""},
        {"0", "PayWidePay5", "TEXT", "NULL", ""},
        {"0", "PayWideNinki5", "TEXT", "NULL", ""},
        {"0", "PayWideKumi6", "TEXT", "NULL", ""},
        {"0", "PayWidePay6", "TEXT", "NULL", ""},
        {"0", "PayWideNinki6", "TEXT", "NULL", ""},
        {"0", "PayWideKumi7", "TEXT", "NULL", ""},
        {"0", "PayWidePay7", "TEXT", "NULL", ""},
        {"0", "PayWideNinki7", "TEXT", "NULL", ""},
        {"0", "PayUmatanKumi1", "TEXT", "NULL", ""},
        {"0", "PayUmatanPay1", "TEXT", "NULL", ""},
        {"0", "PayUmatanNinki1", "TEXT", "NULL", ""},
        {"0", "PayUmatanKumi2", "TEXT", "NULL", ""},
        {"0", "PayUmatanPay2", "TEXT", "NULL", ""},
        {"0", "PayUmatanNinki2", "TEXT", "NULL", ""},
        {"0", "PayUmatanKumi3", "TEXT", "NULL", ""},
        {"0", "PayUmatanPay3", "TEXT", "NULL", ""},
        {"0", "PayUmatanNinki3", "TEXT", "NULL", ""},
        {"0", "PayUmatanKumi4", "TEXT", "NULL", ""},
        {"0", "PayUmatanPay4", "TEXT", "NULL", ""},
        {"0", "PayUmatanNinki4", "TEXT", "NULL", ""},
        {"0", "PayUmatanKumi5", "TEXT", "NULL", ""},
        {"0", "PayUmatanPay5", "TEXT", "NULL", ""},
        {"0", "PayUmatanNinki5", "TEXT", "NULL", ""},
        {"0", "PayUmatanKumi6", "TEXT", "NULL", ""},
        {"0", "PayUmatanPay6", "TEXT", "NULL", ""},
        {"0", "PayUmatanNinki6", "TEXT", "NULL", ""},
        {"0", "PaySanrenpukuKumi1", "TEXT", "NULL", ""},
        {"0", "PaySanrenpukuPay1", "TEXT", "NULL", ""},
        {"0", "PaySanrenpukuNinki1", "TEXT", "NULL", ""},
        {"0", "PaySanrenpukuKumi2", "TEXT", "NULL", ""},
        {"0", "PaySanrenpukuPay2", "TEXT", "NULL", ""},
        {"0", "PaySanrenpukuNinki2", "TEXT", "NULL", ""},
        {"0", "PaySanrenpukuKumi3", "TEXT", "NULL", ""},
        {"0", "PaySanrenpukuPay3", "TEXT", "NULL", ""},
        {"0", "PaySanrenpukuNinki3", "TEXT", "NULL", ""},
        {"0", "PaySanrentanKumi1", "TEXT", "NULL", ""},
        {"0", "PaySanrentanPay1", "TEXT", "NULL", ""},
        {"0", "PaySanrentanNinki1", "TEXT", "NULL", ""},
        {"0", "PaySanrentanKumi2", "TEXT", "NULL", ""},
        {"0", "PaySanrentanPay2", "TEXT", "NULL", ""},
        {"0", "PaySanrentanNinki2", "TEXT", "NULL", ""},
        {"0", "PaySanrentanKumi3", "TEXT", "NULL", ""},
        {"0", "PaySanrentanPay3", "TEXT", "NULL", ""},
        {"0", "PaySanrentanNinki3", "TEXT", "NULL", ""},
        {"0", "PaySanrentanKumi4", "TEXT", "NULL", ""},
        {"0", "PaySanrentanPay4", "TEXT", "NULL", ""},
        {"0", "PaySanrentanNinki4", "TEXT", "NULL", ""},
        {"0", "PaySanrentanKumi5", "TEXT", "NULL", ""},
        {"0", "PaySanrentanPay5", "TEXT", "NULL", ""},
        {"0", "PaySanrentanNinki5", "TEXT", "NULL", ""},
        {"0", "PaySanrentanKumi6", "TEXT", "NULL", ""},
        {"0", "PaySanrentanPay6", "TEXT", "NULL", ""},
        {"0", "PaySanrentanNinki6", "TEXT", "NULL", ""}
    }
    ''' <summary>単勝オッズを格納する</summary>
    Public TABLE_ODDS_TAN As String = "ODDS_TAN"
    ''' <summary>TABLE_ODDS_TANの列定義</summary>
    Public COL_ODDS_TAN(,) As String = {
        {"0", "DataKbn", "TEXT", "NOT NULL", ""},
        {"0", "MakeDate", "TEXT", "NOT NULL", ""},
        {"1", "Kaisaibi", "TEXT", "NOT NULL", ""},
        {"1", "KaijyoNo", "TEXT", "NOT NULL", ""},
        {"1", "RaceNo", "TEXT", "NOT NULL", ""},
        {"1", "Happyommddjjff", "TEXT", "NOT NULL", ""},
        {"0", "Odds", "TEXT", "NULL", ""},
        {"0", "Hyosu", "TEXT", "NULL", ""}
    }
    ''' <summary>複勝オッズを格納する</summary>
    Public TABLE_ODDS_FUKU As String = "ODDS_FUKU"
    ''' <summary>TABLE_ODDS_FUKUの列定義</summary>
    Public COL_ODDS_FUKU(,) As String = {
        {"0", "DataKbn", "TEXT", "NOT NULL", ""},
        {"0", "MakeDate", "TEXT", "NOT NULL", ""},
        {"1", "Kaisaibi", "TEXT", "NOT NULL", ""},
        {"1", "KaijyoNo", "TEXT", "NOT NULL", ""},
        {"1", "RaceNo", "TEXT", "NOT NULL", ""},
        {"1", "Happyommddjjff", "TEXT", "NOT NULL", ""},
        {"0", "Odds", "TEXT", "NULL", ""},
        {"0", "Hyosu", "TEXT", "NULL", ""}
    }
    ''' <summary>枠連オッズを格納する</summary>
    Public TABLE_ODDS_WAKU As String = "ODDS_WAKU"
    ''' <summary>TABLE_ODDS_WAKUの列定義</summary>
    Public COL_ODDS_WAKU(,) As String = {
        {"0", "DataKbn", "TEXT", "NOT NULL", ""},
        {"0", "MakeDate", "TEXT", "NOT NULL", ""},
        {"1", "Kaisaibi", "TEXT", "NOT NULL", ""},
        {"1", "KaijyoNo", "TEXT", "NOT NULL", ""},
        {"1", "RaceNo", "TEXT", "NOT NULL", ""},
        {"1", "Happyommddjjff", "TEXT", "NOT NULL", ""},
        {"0", "Odds", "TEXT", "NULL", ""},
        {"0", "Hyosu", "TEXT", "NULL", ""}
    }
    ''' <summary>馬連オッズを格納する</summary>
    Public TABLE_ODDS_2RF As String = "ODDS_2RF"
    ''' <summary>TABLE_ODDS_2RFの列定義</summary>
    Public COL_ODDS_2RF(,) As String = {
        {"0", "DataKbn", "TEXT", "NOT NULL", ""},
        {"0", "MakeDate", "TEXT", "NOT NULL", ""},
        {"1", "Kaisaibi", "TEXT", "NOT NULL", ""},
        {"1", "KaijyoNo", "TEXT", "NOT NULL", ""},
        {"1", "RaceNo", "TEXT", "NOT NULL", ""},
        {"1", "Happyommddjjff", "TEXT", "NOT NULL", ""},
        {"0", "Odds", "TEXT", "NULL", ""},
        {"0", "Hyosu", "TEXT", "NULL", ""}
    }
    ''' <summary>ワイドオッズを格納する</summary>
    Public TABLE_ODDS_WIDE As String = "ODDS_WIDE"
    ''' <summary>TABLE_ODDS_WIDEの列定義</summary>
    Public COL_ODDS_WIDE(,) As String = {
        {"0", "DataKbn", "TEXT", "NOT NULL", ""},
        {"0", "MakeDate", "TEXT", "NOT NULL", ""},
        {"1", "Kaisaibi", "TEXT", "NOT NULL", ""},
        {"1", "KaijyoNo", "TEXT", "NOT NULL", ""},
        {"1", "RaceNo", "TEXT", "NOT NULL", ""},
        {"1", "Happyommddjjff", "TEXT", "NOT NULL", ""},
        {"0", "Odds", "TEXT", "NULL", ""},
        {"0", "Hyosu", "TEXT", "NULL", ""}
    }
    ''' <summary>馬単オッズを格納する</summary>
    Public TABLE_ODDS_2RT As String = "ODDS_2RT"
    ''' <summary>TABLE_ODDS_2RTの列定義</summary>
    Public COL_ODDS_2RT(,) As String = {
        {"0", "DataKbn", "TEXT", "NOT NULL", ""},
        {"0", "MakeDate", "TEXT", "NOT NULL", ""},
        {"1", "Kaisaibi", "TEXT", "NOT NULL", ""},
        {"1", "KaijyoNo", "TEXT", "NOT NULL", ""},
        {"1", "RaceNo", "TEXT", "NOT NULL", ""},
        {"1", "Happyommddjjff", "TEXT", "NOT NULL", ""},
        {"0", "Odds", "TEXT", "NULL", ""},
        {"0", "Hyosu", "TEXT", "NULL", ""}
    }
    ''' <summary>三連複オッズを格納する</summary>
    Public TABLE_ODDS_3RF As String = "ODDS_3RF"
    ''' <summary>TABLE_ODDS_3RFの列定義</summary>
    Public COL_ODDS_3RF(,) As String = {
        {"0", "DataKbn", "TEXT", "NOT NULL", ""},
        {"0", "MakeDate", "TEXT", "NOT NULL", ""},
        {"1", "Kaisaibi", "TEXT", "NOT NULL", ""},
        {"1", "KaijyoNo", "TEXT", "NOT NULL", ""},
        {"1", "RaceNo", "TEXT", "NOT NULL", ""},
        {"1", "Happyommddjjff", "TEXT", "NOT NULL", ""},
        {"0", "Odds", "TEXT", "NULL", ""},
        {"0", "Hyosu", "TEXT", "NULL", ""}
    }
    ''' <summary>三連単オッズを格納する</summary>
    Public TABLE_ODDS_3RT As String = "ODDS_3RT"
    ''' <summary>TABLE_ODDS_3RTの列定義</summary>
    Public COL_ODDS_3RT(,) As String = {
        {"0", "DataKbn", "TEXT", "NOT NULL", ""},
        {"0", "MakeDate", "TEXT", "NOT NULL", ""},
        {"1", "Kaisaibi", "TEXT", "NOT NULL", ""},
        {"1", "KaijyoNo", "TEXT", "NOT NULL", ""},
        {"1", "RaceNo", "TEXT", "NOT NULL", ""},
        {"1", "Happyommddjjff", "TEXT", "NOT NULL", ""},
        {"0", "Odds", "TEXT", "NULL", ""},
        {"0", "Hyosu", "TEXT", "NULL", ""}
    }
    ''' <summary>競走馬マスタを格納する</summary>
    Public TABLE_UMA As String = "UMA"
    ''' <summary>TABLE_UMAの列定義</summary>
    Public COL_UMA(,) As String = {
        {"0", "DataKbn", "TEXT", "NOT NULL", ""},
        {"0", "MakeDate", "TEXT", "NOT NULL", ""},
        {"1", "KettoNo", "TEXT", "NOT NULL", ""},
        {"0", "Ketto3Info", "TEXT", "NULL", ""}
    }
    ''' <summary>騎手マスタを格納する</summary>
    Public TABLE_KISHU As String = "KISHU"
    ''' <summary>TABLE_KISHUの列定義</summary>
    Public COL_KISHU(,) As String = {
        {"0", "DataKbn", "TEXT", "NOT NULL", ""},
        {"0", "MakeDate", "TEXT", "NOT NULL", ""},
        {"1", "KishuCd", "TEXT", "NOT NULL", ""},
        {"0", "KishuName", "TEXT", "NULL", ""},
        {"0", "KishuMasshoKbn", "TEXT", "NULL", ""},
        {"0", "MenkyoKofubi", "TEXT", "NULL", ""},
        {"0", "MenkyoMasshobi", "TEXT", "NULL", ""},
        {"0", "Birthday", "TEXT", "NULL", ""},
        {"0", "Shincho", "REAL", "NULL", ""},
        {"0", "Taijyu", "REAL", "NULL", ""},
        {"0", "Form", "TEXT", "NULL", ""},
        {"0", "Zenkeido", "REAL", "NULL", ""},
        {"0", "Bure", "REAL", "NULL", ""},
        {"0", "MuchiGijyutsu", "TEXT", "NULL", ""}
    }
    ''' <summary>繁殖馬マスタを格納する</summary>
    Public TABLE_HANSHOKU As String = "HANSHOKU"
    ''' <summary>TABLE_HANSHOKUの列定義</summary>
    Public COL_HANSHOKU(,) As String = {
        {"0", "DataKbn", "TEXT", "NOT NULL", ""},
        {"0", "MakeDate", "TEXT", "NOT NULL", ""},
        {"1", "HanshokuNo", "TEXT", "NOT NULL", ""},
        {"0", "KettoNo", "TEXT", "NULL", ""}
    }
    ''' <summary>コースマスタを格納する</summary>
    Public TABLE_COURSE As String = "COURSE"
    ''' <summary>TABLE_COURSEの列定義</summary>
    Public COL_COURSE(,) As String = {
        {"0", "DataKbn", "TEXT", "NOT NULL", ""},
        {"0", "MakeDate", "TEXT", "NOT NULL", ""},
        {"1", "KaijyoNo", "TEXT", "NOT NULL", ""},
        {"1", "Kyori", "TEXT", "NOT NULL", ""},
        {"1", "TrackCd", "TEXT", "NOT NULL", ""},
        {"1", "KaishuDate", "TEXT", "NULL", ""}
    }
    ''' <summary>坂路調教情報を格納する</summary>
    Public TABLE_HANRO_CHOKYO As String = "HANRO_CHOKYO"
    ''' <summary>TABLE_HANRO_CHOKYOの列定義</summary>
    Public COL_HANRO_CHOKYO(,) As String = {
        {"0", "DataKbn", "TEXT", "NOT NULL", ""},
        {"0", "MakeDate", "TEXT", "NOT NULL", ""},
        {"1", "TrecenKbn", "TEXT", "NOT NULL", ""},
        {"1", "ChokyoYYYYMMDD", "TEXT", "NOT NULL", ""},
        {"1", "ChokyoHHMM", "TEXT", "NOT NULL", ""},
        {"1", "KettoNo", "TEXT", "NOT NULL", ""},
        {"0", "Time0_800", "TEXT", "NULL", ""},
        {"0", "LapTime600_800", "TEXT", "NULL", ""},
        {"0", "Time0_600", "TEXT", "NULL", ""},
        {"0", "LapTime400_600", "TEXT", "NULL", ""},
        {"0", "Time0_400", "TEXT", "NULL", ""},
        {"0", "LapTime200_400", "TEXT", "NULL", ""},
        {"0", "LapTime0_200", "TEXT", "NULL", ""}
    }
    ''' <summary>ウッドチップ調教情報を格納する</summary>
    Public TABLE_WOOD_CHOKYO As String = "WOOD_CHOKYO"
    ''' <summary>TABLE_WOOD_CHOKYOの列定義</summary>
    Public COL_WOOD_CHOKYO(,) As String = {
        {"0", "DataKbn", "TEXT", "NOT NULL", ""},
        {"0", "MakeDate", "TEXT", "NOT NULL", ""},
        {"1", "TrecenKbn", "TEXT", "NOT NULL", ""},
        {"1", "ChokyoYYYYMMDD", "TEXT", "NOT NULL", ""},
        {"1", "ChokyoHHMM", "TEXT", "NOT NULL", ""},
        {"1", "KettoNo", "TEXT", "NOT NULL", ""},
        {"0", "Corse", "TEXT", "NULL", ""},
        {"0", "BabaMawari", "TEXT", "NULL", ""},
        {"0", "Yobi", "TEXT", "NULL", ""},
        {"0", "Time0_2000", "TEXT", "NULL", ""},
        {"0", "LapTime1800_2000", "TEXT", "NULL", ""},
        {"0", "Time0_1800", "TEXT", "NULL", ""},
        {"0", "LapTime1600_1800", "TEXT", "NULL", ""},
        {"0", "Time0_1600", "TEXT", "NULL", ""},
        {"0", "LapTime1400_1600", "TEXT", "NULL", ""},
        {"0", "Time0_1400", "TEXT", "NULL", ""},
        {"0", "LapTime1200_1400", "TEXT", "NULL", ""},
        {"0", "Time0_1200", "TEXT", "NULL", ""},
        {"0", "LapTime1000_1200", "TEXT", "NULL", ""},
        {"0", "Time0_1000", "TEXT", "NULL", ""},
        {"0", "LapTime800_1000", "TEXT", "NULL", ""},
        {"0", "Time0_800", "TEXT", "NULL", ""},
        {"0", "LapTime600_800", "TEXT", "NULL", ""},
        {"0", "Time0_600", "TEXT", "NULL", ""},
        {"0", "LapTime400_600", "TEXT", "NULL", ""},
        {"0", "Time0_400", "TEXT", "NULL", ""},
        {"0", "LapTime200_400", "TEXT", "NULL", ""},
        {"0", "LapTime0_200", "TEXT", "NULL", ""}
    }
    ''' <summary>発走時刻変更情報を格納する</summary>
    Public TABLE_HASSOU_TIME_CHANGE As String = "HASSOU_TIME_CHANGE"
    ''' <summary>TABLE_HASSOU_TIME_CHANGEの列定義</summary>
    Public COL_HASSOU_TIME_CHANGE(,) As String = {
        {"0", "DataKbn", "TEXT", "NOT NULL", ""},
        {"0", "MakeDate", "TEXT", "NOT NULL", ""},
        {"1", "Kaisaibi", "TEXT", "NOT NULL", ""},
        {"1", "KaijyoNo", "TEXT", "NOT NULL", ""},
        {"1", "RaceNo", "TEXT", "NOT NULL", ""},
        {"0", "Happyommddjjff", "TEXT", "NULL", ""},
        {"0", "AtoJi", "TEXT", "NULL", ""},
        {"0", "AtoFun", "TEXT", "NULL", ""},
        {"0", "MaeJi", "TEXT", "NULL", ""},
        {"0", "MaeFun", "TEXT", "NULL", ""}
    }
    ''' <summary>天候情報を格納する</summary>
    Public TABLE_TENKO As String = "TENKO"
    ''' <summary>TABLE_TENKOの列定義</summary>
    Public COL_TENKO(,) As String = {
        {"0", "DataKbn", "TEXT", "NOT NULL", ""},
        {"0", "MakeDate", "TEXT", "NOT NULL", ""},
        {"1", "Kaisaibi", "TEXT", "NOT NULL", ""},
        {"1", "KaijyoNo", "TEXT", "NOT NULL", ""},
        {"1", "RaceNo", "TEXT", "NOT NULL", ""},
        {"1", "Happyommddjjff", "TEXT", "NOT NULL", ""},
        {"0", "TenkoCD", "TEXT", "NULL", ""}
    }
    ''' <summary>馬場状態情報を格納する</summary>
    Public TABLE_BABA As String = "BABA"
    ''' <summary>TABLE_BABAの列定義</summary>
    Public COL_BABA(,) As String = {
        {"0", "DataKbn", "TEXT", "NOT NULL", ""},
        {"0", "MakeDate", "TEXT", "NOT NULL", ""},
        {"1", "Kaisaibi", "TEXT", "NOT NULL", ""},
        {"1", "KaijyoNo", "TEXT", "NOT NULL", ""},
        {"1", "RaceNo", "TEXT", "NOT NULL", ""},
        {"1", "Happyommddjjff", "TEXT", "NOT NULL", ""},
        {"0", "ShibaBabaCd", "TEXT", "NULL", ""},
        {"0", "DirtBabaCd", "TEXT", "NULL", ""}
    }

    'KeibaCommander2専用テーブル名

    ''' <summary>買いを格納する</summary>
    Public TABLE_KAIME As String = "KAIME"
    ''' <summary>買いテーブルの列定義</summary>
    Public COL_KAIME(,) As String = {
        {"1", "Kaisaibi", "TEXT", "NOT NULL", ""},
        {"1", "KaijyoNo", "TEXT", "NOT NULL", ""},
        {"1", "RaceNo", "TEXT", "NOT NULL", ""},
        {"1", "NoId", "REAL", "NOT NULL", ""},
        {"0", "Kachishiki", "TEXT", "NULL", ""},
        {"0", "System", "TEXT", "NULL", ""},
        {"0", "Kaime", "TEXT", "NULL", ""},
        {"0", "KaimeKumi1", "TEXT", "NULL", ""},
        {"0", "KaimeKumi2", "TEXT", "NULL", ""},
        {"0", "KaimeKumi3", "TEXT", "NULL", ""},
        {"0", "ChoseimaeKonyuOdds", "REAL", "NULL", ""},
        {"0", "ChoseiatoKonyuOdds", "REAL", "NULL", ""},
        {"0", "Toshikin", "REAL", "NULL", ""},
        {"0", "PatternNo", "TEXT", "NULL", ""}
    }
    ''' <summary>手動購入時のレースごとの推移を格納する</summary>
    Public TABLE_SHUSHIHYO As String = "SHUSHIHYO"
    ''' <summary>手動購入時の集計表のテーブル定義</summary>
    Public COL_SHUSHIHYO(,) As String = {
        {"1", "Kaisaibi", "TEXT", "NOT NULL", ""},
        {"1", "KaijyoNo", "TEXT", "NOT NULL", ""},
        {"1", "RaceNo", "TEXT", "NOT NULL", ""},
        {"0", "Denwashimekiri", "TEXT", "NULL", ""},
        {"0", "Toshikin", "REAL", "NULL", ""},
        {"0", "Haraimodoshi", "REAL", "NULL", ""},
        {"0", "Rieki", "REAL", "NULL", ""}
    }
    ''' <summary>馬券種ごとの購入履歴を格納する</summary>
    Public TABLE_KONYURIREKI As String = "KONYURIREKI"
    ''' <summary>TABLE_KONYURIREKIの列定義</summary>
    Public COL_KONYURIREKI(,) As String = {
        {"1", "Kaisaibi", "TEXT", "NOT NULL", ""},
        {"1", "KaijyoNo", "TEXT", "NOT NULL", ""},
        {"1", "RaceNo", "TEXT", "NOT NULL", ""},
        {"1", "KonyuKai", "REAL", "NOT NULL", ""},
        {"1", "NoId", "REAL", "NOT NULL", ""},
        {"0", "Kachishiki", "TEXT", "NULL", ""},
        {"0", "Kaime", "TEXT", "NULL", ""},
        {"0", "KonyuKin", "REAL", "NULL", ""},
        {"0", "TorokuNichiji", "TEXT", "NULL", ""}
    }
    ''' <summary>自動購入設定に登録された条件から生成された買い目を格納する</summary>
    Public TABLE_AUTO_KAIME As String = "AUTO_KAIME"
    ''' <summary>自動購入買いテーブルの列定義</summary>
    Public COL_AUTO_KAIME(,) As String = {
        {"1", "Kaisaibi", "TEXT", "NOT NULL", ""},
        {"1", "KaijyoNo", "TEXT", "NOT NULL", ""},
        {"1", "RaceNo", "TEXT", "NOT NULL", ""},
        {"1", "NoId", "REAL", "NOT NULL", ""},
        {"0", "Kachishiki", "TEXT", "NULL", ""},
        {"0", "System", "TEXT", "NULL", ""},
        {"0", "Kaime", "TEXT", "NULL", ""},
        {"0", "KaimeKumi1", "TEXT", "NULL", ""},
        {"0", "KaimeKumi2", "TEXT", "NULL", ""},
        {"0", "KaimeKumi3", "TEXT", "NULL", ""},
        {"0", "ChoseimaeKonyuOdds", "REAL", "NULL", ""},
        {"0", "ChoseiatoKonyuOdds", "REAL", "NULL", ""},
        {"0", "KonyuKin", "REAL", "NULL", ""},
        {"0", "PatternNo", "TEXT", "NULL", ""}
    }
    ''' <summary>自動購入実行後に完了した購入についての推移を格納する</summary>
    Public TABLE_AUTO_SHUSHIHYO As String = "AUTO_SHUSHIHYO"
    ''' <summary>自動購入で完了した購入についてレースごとの推移を示すテーブル定義</summary>
    Public COL_AUTO_SHUSHIHYO(,) As String = {
        {"1", "Kaisaibi", "TEXT", "NOT NULL", ""},
        {"0", "ChallengeRaceCount", "REAL", "NOT NULL", ""},
        {"0", "HitRaceCount", "REAL", "NOT NULL", ""},
        {"0", "ToshiKingaku", "REAL", "NULL", ""},
        {"0", "HaraimodoshiKingaku", "REAL", "NULL", ""},
        {"0", "KaimeCount", "REAL", "NULL", ""}
    }

    ''' <summary>予想上使用する場の状態を推移毎に格納する</summary>
    Public TABLE_YOSOBABA As String = "YOSOBABA"
    ''' <summary>TABLE_YOSOBABAの列定義</summary>
    Public COL_YOSOBABA(,) As String = {
        {"1", "Kaisaibi", "TEXT", "NOT NULL", ""},
        {"1", "KaijyoNo", "TEXT", "NOT NULL", ""},
        {"0", "ShibaBabaCd", "TEXT", "NULL", ""},
        {"0", "DirtBabaCd", "TEXT", "NULL", ""}
    }

    ''' <summary>
    ''' SQLite3のためのDB接続文字列を作成
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetComDBConnectionString() As String
        ' Builds the string piece by piece. With mode 2 the result reads "Data Source =
        ' <DataBasePath>\<name>.db;Pooling = false;Version = 3;LegacyFormat = False;SyncMode =
        ' Normal;JournalMode = Wal".
        Dim rtnString As New System.Text.StringBuilder("")

        'データソース指定
        rtnString.Append("Data Source = ")
        rtnString.Append(DataBasePath)
        ' DataBasePath ends without a backslash, so the separator goes between the folder and the
        ' file name here. The path is written unquoted, so a semicolon inside it would split the
        ' connection string.
        rtnString.Append("\")
        rtnString.Append(DATABASE_COMDB_FILENAME)
        rtnString.Append(".")
        rtnString.Append(DATABASE_EXTENSION)

        'プーリング指定　Poolingをtrueにすると極端に遅くなる
        rtnString.Append(";Pooling = false")

        'IO負荷軽減 一旦jのTextファイルに書いてからデータベースに書く方式を取っているため
        'これを使うと10倍くらい早くなった

        rtnString.Append(";Version = 3;LegacyFormat = False")
        ' DATABASE_REGISTER_MODE picks the durability settings. Mode 1 turns sync off and keeps
        ' the rollback journal in memory, which speeds up bulk writes but risks the file on a
        ' crash or power loss. Mode 2, the field's initial value, uses write-ahead logging with
        ' normal sync. Any other value adds neither key, and the library's defaults apply.
        If DATABASE_REGISTER_MODE = 1 Then
            rtnString.Append(";SyncMode = ")
            ' StringBuilder.Append(Object) writes an enum value by its name, so this appends "Off"
            ' and the next pair appends "Memory". The library parses these names back out of the
            ' connection string.
            rtnString.Append(System.Data.SQLite.SynchronizationModes.Off)
            rtnString.Append(";JournalMode = ")
            rtnString.Append(System.Data.SQLite.SQLiteJournalModeEnum.Memory)
        ElseIf DATABASE_REGISTER_MODE = 2 Then
            rtnString.Append(";SyncMode = ")
            rtnString.Append(System.Data.SQLite.SynchronizationModes.Normal)
            rtnString.Append(";JournalMode = ")
            ' In WAL mode, SQLite keeps "-wal" and "-shm" side files next to the database while
            ' connections are open. The journal mode is recorded in the file once applied, so it
            ' stays set for later connections too.
            rtnString.Append(System.Data.SQLite.SQLiteJournalModeEnum.Wal)
        End If


        ' A new string is built on every call, so a change to DataBasePath, the file name, the
        ' extension or the mode applies to the next connection opened.
        Return rtnString.ToString

    End Function

    ''' <summary>
    ''' 厳密にはCloseを呼ばなければならないため、使っている場所でClose
    ''' </summary>
    ''' <returns></returns>
    Public Function GetConnectDB() As SQLiteConnection

        ' Each call creates a separate connection object. Pooling is off in the string, so each
        ' connection opens the file itself rather than reusing a pooled handle.
        Dim sqlCon As New SQLiteConnection(GetComDBConnectionString())

        ' The connection is returned already open, and the caller owns it: it must close or
        ' dispose it, as the Using blocks in KonyuRirekiTsuika and GetKonyuRireki do. Open throws
        ' if the folder under DataBasePath does not exist, so CheckCreateTable needs to have run
        ' first.
        sqlCon.Open()

        Return sqlCon

    End Function

    ''' <summary>
    ''' テーブルの存在チェックを行い存在しなければ作成する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CheckCreateTable()

        ' Creates the folder, then opens a connection, then issues the CREATE statements in a
        ' fixed sequence. The folder step must come first, because SQLite can create the file but
        ' not the folders leading to it.
        Try
            'データベース用ディレクトリの存在を確認する
            If My.Computer.FileSystem.DirectoryExists(DataBasePath) = False Then
                'データベース用ディレクトリが存在しない場合はディレクトリを作成する
                My.Computer.FileSystem.CreateDirectory(DataBasePath)
            End If

            ' Opening this connection creates an empty database file if none exists yet, now that
            ' the folder is there.
            Using sqlCon As New SQLiteConnection(GetComDBConnectionString())
                sqlCon.Open()
                ' A single command object is reused for every statement, and each statement runs
                ' as soon as its CommandText is set. There is no transaction, so if one statement
                ' fails, the tables created before it stay in the file and the rest are not
                ' created.
                Using sqlCmd As SQLiteCommand = sqlCon.CreateCommand()

                    '---JV取込データテーブル

                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_JVDATA_ADMIN, COL_JVDATA_ADMIN)
                    ' Every CREATE uses IF NOT EXISTS, so running this against an existing file
                    ' leaves existing tables untouched. A table already in the file keeps its old
                    ' columns even if its array has gained rows since. The insert and update
                    ' commands built from the newer array would then name columns that table
                    ' lacks.
                    sqlCmd.ExecuteNonQuery()

                    ' A table's primary key is made of the rows flagged "1", in array order. For
                    ' SCHEDULE that is Kaisaibiyyyy, Kaisaibimmdd, Kaisaibi, KaijyoNo, KaijyoKai,
                    ' KaijyoNichime, so two rows conflict only when all six match.
                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_SCHEDULE, COL_SCHEDULE)
                    sqlCmd.ExecuteNonQuery()

                    ' RACE's key is those same six columns plus RaceNo. RACE_INDEX01, created
                    ' further down, covers Kaisaibi, KaijyoNo and RaceNo, which are not the
                    ' leading key columns, giving queries on those three their own index.
                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_RACE, COL_RACE)
                    sqlCmd.ExecuteNonQuery()

                    ' UMA_RACE is keyed on Kaisaibi, KaijyoNo, RaceNo, Umaban and KettoNo. Because
                    ' KettoNo is part of the key, the same Umaban in one race can exist under two
                    ' different KettoNo values without a constraint error.
                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_UMA_RACE, COL_UMA_RACE)
                    sqlCmd.ExecuteNonQuery()

                    ' HARAI is keyed only on Kaisaibi, KaijyoNo and RaceNo, so it holds at most
                    ' one row per race, and all bet types sit in numbered column groups within
                    ' that row.
                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_HARAI, COL_HARAI)

                    sqlCmd.ExecuteNonQuery()

                    ' The eight ODDS_ tables share the same layout. Each is keyed on the race plus
                    ' Happyommddjjff, so each distinct value of that column keeps its own row for
                    ' a race instead of replacing the previous one.
                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_ODDS_TAN, COL_ODDS_TAN)
                    sqlCmd.ExecuteNonQuery()

                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_ODDS_FUKU, COL_ODDS_FUKU)
                    sqlCmd.ExecuteNonQuery()

                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_ODDS_WAKU, COL_ODDS_WAKU)
                    sqlCmd.ExecuteNonQuery()

                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_ODDS_2RF, COL_ODDS_2RF)
                    sqlCmd.ExecuteNonQuery()

                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_ODDS_WIDE, COL_ODDS_WIDE)
                    sqlCmd.ExecuteNonQuery()

                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_ODDS_2RT, COL_ODDS_2RT)
                    sqlCmd.ExecuteNonQuery()

                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_ODDS_3RF, COL_ODDS_3RF)
                    sqlCmd.ExecuteNonQuery()

                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_ODDS_3RT, COL_ODDS_3RT)
                    sqlCmd.ExecuteNonQuery()

                    ' UMA is keyed on KettoNo alone: one row per horse, and a second plain insert
                    ' for the same KettoNo raises a constraint error.
                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_UMA, COL_UMA)
                    sqlCmd.ExecuteNonQuery()

                    ' KISHU mixes types. Shincho, Taijyu, Zenkeido and Bure are declared REAL, so
                    ' SQLite gives them numeric affinity and stores numeric-looking text in them
                    ' as numbers.
                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_KISHU, COL_KISHU)
                    sqlCmd.ExecuteNonQuery()

                    ' HANSHOKU is keyed on HanshokuNo and carries KettoNo as an ordinary nullable
                    ' column, so several HanshokuNo rows can point at the same KettoNo.
                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_HANSHOKU, COL_HANSHOKU)
                    sqlCmd.ExecuteNonQuery()

                    ' COURSE is keyed on KaijyoNo, Kyori, TrackCd and KaishuDate, so one venue,
                    ' distance and track code can keep a separate row for each KaishuDate.
                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_COURSE, COL_COURSE)
                    sqlCmd.ExecuteNonQuery()

                    ' HANRO_CHOKYO and WOOD_CHOKYO share the same four-column key: TrecenKbn,
                    ' ChokyoYYYYMMDD, ChokyoHHMM and KettoNo. The wood table adds longer split
                    ' columns after it.
                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_HANRO_CHOKYO, COL_HANRO_CHOKYO)
                    sqlCmd.ExecuteNonQuery()

                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_WOOD_CHOKYO, COL_WOOD_CHOKYO)
                    sqlCmd.ExecuteNonQuery()

                    ' HASSOU_TIME_CHANGE is keyed only on the race, with Happyommddjjff as a plain
                    ' column, so it holds one row per race. TENKO and BABA, created next, include
                    ' Happyommddjjff in their keys and so keep one row per value of that column.
                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_HASSOU_TIME_CHANGE, COL_HASSOU_TIME_CHANGE)
                    sqlCmd.ExecuteNonQuery()

                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_TENKO, COL_TENKO)
                    sqlCmd.ExecuteNonQuery()

                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_BABA, COL_BABA)
                    sqlCmd.ExecuteNonQuery()

                    '---KeibaCommander2用のテーブル

                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_KAIME, COL_KAIME)
                    ' From here on, the tables hold the application's own purchase data. KAIME and
                    ' AUTO_KAIME have the same shape, except that the amount column is Toshikin in
                    ' one and KonyuKin in the other, and both are keyed on the race plus NoId.
                    sqlCmd.ExecuteNonQuery()

                    ' SHUSHIHYO is keyed on the race alone, so it holds one totals row per race.
                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_SHUSHIHYO, COL_SHUSHIHYO)
                    sqlCmd.ExecuteNonQuery()

                    ' KONYURIREKI is keyed on the race, KonyuKai and NoId. KonyuRirekiTsuika
                    ' relies on this: each call takes a new KonyuKai for the race and numbers NoId
                    ' from 1 within it, so calls never collide.
                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_KONYURIREKI, COL_KONYURIREKI)
                    sqlCmd.ExecuteNonQuery()

                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_AUTO_KAIME, COL_AUTO_KAIME)
                    sqlCmd.ExecuteNonQuery()

                    ' AUTO_SHUSHIHYO is keyed on Kaisaibi alone, one row per day.
                    ' ChallengeRaceCount and HitRaceCount are NOT NULL, so an insert must supply
                    ' both.
                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_AUTO_SHUSHIHYO, COL_AUTO_SHUSHIHYO)
                    sqlCmd.ExecuteNonQuery()

                    ' YOSOBABA is keyed on Kaisaibi and KaijyoNo, so each day and venue keeps one
                    ' row, and a later value must be written by update rather than a second
                    ' insert.
                    sqlCmd.CommandText = GetTableCreateSqlText(TABLE_YOSOBABA, COL_YOSOBABA)
                    sqlCmd.ExecuteNonQuery()


                    'INDEXがあったほうがいい項目の作成
                    sqlCmd.CommandText = "CREATE INDEX IF NOT EXISTS RACE_INDEX01 ON RACE(Kaisaibi,KaijyoNo,RaceNo)"
                    ' The indexes also use IF NOT EXISTS. Changing an index's column list while
                    ' keeping its name will not rebuild an index already in an existing file; a
                    ' new name is needed for the change to take effect there.
                    sqlCmd.ExecuteNonQuery()
                    sqlCmd.CommandText = "CREATE INDEX IF NOT EXISTS UMA_RACE_INDEX01 ON UMA_RACE(Kaisaibi,KaijyoNo,RaceNo,Umaban)"
                    sqlCmd.ExecuteNonQuery()
                    ' The remaining UMA_RACE indexes are each on a single column: KettoNo,
                    ' HanshokuNo1, HanshokuNo2, KishuCd and ZensoKishuCd. They serve queries that
                    ' filter UMA_RACE by any one of those columns instead of by race.
                    sqlCmd.CommandText = "CREATE INDEX IF NOT EXISTS UMA_RACE_INDEX02 ON UMA_RACE(KettoNo)"
                    sqlCmd.ExecuteNonQuery()
                    sqlCmd.CommandText = "CREATE INDEX IF NOT EXISTS UMA_RACE_INDEX03 ON UMA_RACE(HanshokuNo1)"
                    sqlCmd.ExecuteNonQuery()
                    sqlCmd.CommandText = "CREATE INDEX IF NOT EXISTS UMA_RACE_INDEX04 ON UMA_RACE(HanshokuNo2)"
                    sqlCmd.ExecuteNonQuery()
                    sqlCmd.CommandText = "CREATE INDEX IF NOT EXISTS UMA_RACE_INDEX05 ON UMA_RACE(KishuCd)"
                    sqlCmd.ExecuteNonQuery()
                    sqlCmd.CommandText = "CREATE INDEX IF NOT EXISTS UMA_RACE_INDEX06 ON UMA_RACE(ZensoKishuCd)"
                    sqlCmd.ExecuteNonQuery()

                End Using
                ' Closing here happens before the Using block disposes the connection, which would
                ' also close it.
                sqlCon.Close()
            End Using

        Catch ex As Exception
            ' A bare Throw rethrows the caught exception with its original stack trace, so callers
            ' see the real failing statement. The Using blocks have already disposed the command
            ' and connection by then.
            Throw
        End Try


    End Sub

    ''' <summary>
    ''' テーブル生成用のSQL文を生成して返す
    ''' </summary>
    ''' <param name="pTableName"></param>
    ''' <param name="pColNames"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTableCreateSqlText(pTableName As String, pColNames(,) As String) As String

        'rtn用のbuilderを作成
        Dim rtnTxt As New System.Text.StringBuilder("")

        'テーブル生成宣言
        rtnTxt.Append("CREATE TABLE IF NOT EXISTS ")
        ' The table name is inserted without quoting, so it must be a plain SQL identifier. All
        ' the names declared above are upper-case words joined by underscores.
        rtnTxt.Append(pTableName)
        rtnTxt.Append(" (")

        Dim iCol As Integer = 0
        ' UBound with no dimension argument returns the upper bound of the first dimension, which
        ' is the last row index here. The loop therefore visits every column row, while the five
        ' slots in the second dimension are read by constant index.
        For iCol = 0 To UBound(pColNames)
            ' Emits "name type nullability," for each row, for example "DataSpec TEXT NOT NULL,".
            ' Slot 4 of each row is not read by this method or by any other method shown.
            rtnTxt.Append(pColNames(iCol, 1))
            rtnTxt.Append(" ")
            rtnTxt.Append(pColNames(iCol, 2))
            rtnTxt.Append(" ")
            rtnTxt.Append(pColNames(iCol, 3))
            ' Every column, including the last, ends with a comma. The PRIMARY KEY clause appended
            ' next is what follows that final comma in the generated SQL.
            rtnTxt.Append(",")
        Next iCol

        Dim iPrimaryCount As Integer = 0
        For iCol = 0 To UBound(pColNames)
            ' The flag is compared as the exact string "1". Any other value, including "0", leaves
            ' the column out of the key.
            If pColNames(iCol, 0) = "1" Then
                iPrimaryCount = iPrimaryCount + 1
                ' The first key column opens "PRIMARY KEY(" and each later one is preceded by a
                ' comma. Key order therefore follows row order in the array, not the order of the
                ' first loop's output.
                If iPrimaryCount = 1 Then
                    rtnTxt.Append("PRIMARY KEY(")
                Else
                    rtnTxt.Append(",")
                End If
                rtnTxt.Append(pColNames(iCol, 1))
            End If
        Next iCol
        ' Worked through for COL_JVDATA_ADMIN, the full result is "CREATE TABLE IF NOT EXISTS
        ' JVDATA_ADMIN (DataSpec TEXT NOT NULL,LastTime TEXT NOT NULL,PRIMARY KEY(DataSpec))".
        If iPrimaryCount <> 0 Then
            rtnTxt.Append(")")
        End If

        ' Closes the column list opened after the table name. The parenthesis at 1049 only closes
        ' the PRIMARY KEY list.
        rtnTxt.Append(")")

        Return rtnTxt.ToString()

    End Function

    ''' <summary>
    ''' 削除用SQLINSERTコマンド
    ''' </summary>
    ''' <param name="pSqlCon"></param>
    ''' <param name="pTableName"></param>
    ''' <param name="pColNames"></param>
    ''' <returns></returns>
    Public Function GetSqlDeleteCommand(ByRef pSqlCon As System.Data.SQLite.SQLiteConnection, pTableName As String, pColNames(,) As String) As System.Data.SQLite.SQLiteCommand
        '文字列変数の用意
        Dim sb As New System.Text.StringBuilder("")
        '文字列の追加（半角スペースに注意）
        sb.Append("DELETE FROM ")
        ' Builds "DELETE FROM <table> WHERE k1 = @k1 AND k2 = @k2 ..." from the key rows. The
        ' placeholders are the column names with "@" in front, the same naming GetSqlInsertCmd and
        ' GetSqlUpdateCmd use.
        sb.Append(pTableName)

        Dim icount As Integer = 0
        Dim iKeyCount As Integer = 0
        For icount = 0 To UBound(pColNames)
            ' Only rows flagged "1" go into the WHERE clause. For COL_ODDS_TAN the text becomes
            ' "DELETE FROM ODDS_TAN WHERE Kaisaibi = @Kaisaibi AND KaijyoNo = @KaijyoNo AND RaceNo
            ' = @RaceNo AND Happyommddjjff = @Happyommddjjff", so one call removes exactly one
            ' snapshot row.
            If pColNames(icount, 0) = "1" Then
                iKeyCount = iKeyCount + 1
                If iKeyCount = 1 Then
                    sb.Append(" WHERE ")
                Else
                    sb.Append(" AND ")
                End If
                sb.Append(pColNames(icount, 1))
                sb.Append(" = @")
                sb.Append(pColNames(icount, 1))
            End If
        Next

        ' The command is bound to pSqlCon but not executed. ByRef is not used to change the
        ' caller's variable, and the caller owns both the command and the connection and must
        ' dispose them.
        Dim sqlCmd = New System.Data.SQLite.SQLiteCommand(sb.ToString(), pSqlCon)

        ' A parameter is added for every column, key or not, with SourceColumn set to the column
        ' name. A SQLiteDataAdapter using this as its DeleteCommand fills each parameter from the
        ' DataRow column of the same name; only the key parameters appear in the SQL text. When
        ' run directly, the caller sets Value on those key parameters.
        For icount = 0 To UBound(pColNames)
            Dim param = New System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@" & pColNames(icount, 1)
            param.SourceColumn = pColNames(icount, 1)
            sqlCmd.Parameters.Add(param)
        Next

        Return sqlCmd

    End Function


    ''' <summary>
    ''' 更新用SQLINSERTコマンド
    ''' </summary>
    ''' <param name="pSqlCon"></param>
    ''' <param name="pTableName"></param>
    ''' <param name="pColNames"></param>
    ''' <returns></returns>
    Public Function GetSqlUpdateCmd(ByRef pSqlCon As System.Data.SQLite.SQLiteConnection, pTableName As String, pColNames(,) As String) As System.Data.SQLite.SQLiteCommand
        '文字列変数の用意
        Dim sb As New System.Text.StringBuilder("")
        '文字列の追加（半角スペースに注意）
        sb.Append("UPDATE ")
        ' Produces "UPDATE <table> SET c1 = @c1,c2 = @c2 ... WHERE k1 = @k1 AND ...", using the
        ' same "@"+column naming as the delete and insert builders.
        sb.Append(pTableName)

        Dim icount As Integer = 0
        Dim iSuuji As Integer = 0
        For icount = 0 To UBound(pColNames)
            ' Rows flagged "0" form the SET list. For COL_UMA this gives "UPDATE UMA SET DataKbn =
            ' @DataKbn,MakeDate = @MakeDate,Ketto3Info = @Ketto3Info WHERE KettoNo = @KettoNo".
            If pColNames(icount, 0) = "0" Then
                iSuuji = iSuuji + 1
                If iSuuji = 1 Then
                    sb.Append(" SET ")
                Else
                    sb.Append(",")
                End If
                sb.Append(pColNames(icount, 1))
                sb.Append(" = @")
                sb.Append(pColNames(icount, 1))
            End If
        Next

        Dim iKeyCount As Integer = 0
        ' Key rows go only into WHERE, so this command cannot change a key value. Moving a row to
        ' a new key takes a delete followed by an insert.
        For icount = 0 To UBound(pColNames)
            If pColNames(icount, 0) = "1" Then
                iKeyCount = iKeyCount + 1
                If iKeyCount = 1 Then
                    sb.Append(" WHERE ")
                Else
                    sb.Append(" AND ")
                End If
                sb.Append(pColNames(icount, 1))
                sb.Append(" = @")
                sb.Append(pColNames(icount, 1))
            End If
        Next

        ' Bound to pSqlCon but not run. Rows whose key does not match update nothing, and the
        ' update does not insert them; ExecuteNonQuery's returned count is how a caller can tell.
        Dim sqlCmd = New System.Data.SQLite.SQLiteCommand(sb.ToString(), pSqlCon)

        ' Registers one parameter per column, with SourceColumn mapped to the column of the same
        ' name. Key and non-key values both come from the DataRow when a data adapter drives the
        ' update; when run directly, the caller must set every Value.
        For icount = 0 To UBound(pColNames)
            Dim param = New System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@" & pColNames(icount, 1)
            param.SourceColumn = pColNames(icount, 1)
            sqlCmd.Parameters.Add(param)
        Next

        Return sqlCmd

    End Function

    ''' <summary>
    ''' 挿入用SQLINSERTコマンド
    ''' </summary>
    ''' <param name="pSqlCon"></param>
    ''' <param name="pTableName"></param>
    ''' <param name="pColNames"></param>
    ''' <returns></returns>
    Public Function GetSqlInsertCmd(ByRef pSqlCon As System.Data.SQLite.SQLiteConnection, pTableName As String, pColNames(,) As String) As System.Data.SQLite.SQLiteCommand

        '文字列変数の用意
        Dim sb As New System.Text.StringBuilder("")
        '文字列の追加（半角スペースに注意）
        sb.Append("INSERT INTO ")
        ' Produces "INSERT INTO <table> (c1,c2,...) VALUES (@c1,@c2,...)" with every column in
        ' array order, key and non-key alike.
        sb.Append(pTableName)

        sb.Append(" (")
        Dim icount As Integer = 0
        For icount = 0 To UBound(pColNames)
            ' A comma goes before every name except the first, so the list has no trailing comma.
            ' For COL_HANSHOKU the list is "DataKbn,MakeDate,HanshokuNo,KettoNo".
            If icount > 0 Then
                sb.Append(",")
            End If
            sb.Append(pColNames(icount, 1))
        Next

        sb.Append(") VALUES (")
        ' The placeholder list walks the same rows in the same order, so the nth name always pairs
        ' with the nth "@name". For COL_HANSHOKU the result is "INSERT INTO HANSHOKU
        ' (DataKbn,MakeDate,HanshokuNo,KettoNo) VALUES (@DataKbn,@MakeDate,@HanshokuNo,@KettoNo)".
        For icount = 0 To UBound(pColNames)
            If icount > 0 Then
                sb.Append(",")
            End If
            sb.Append("@")
            sb.Append(pColNames(icount, 1))
        Next
        sb.Append(")")

        ' This is a plain INSERT, so inserting a row whose key already exists raises a constraint
        ' error. Callers replacing data must delete or update first, using the commands above.
        Dim sqlCmd = New System.Data.SQLite.SQLiteCommand(sb.ToString(), pSqlCon)

        ' Every column gets a parameter. A NOT NULL column whose parameter is left without a value
        ' fails the insert.
        For icount = 0 To UBound(pColNames)
            Dim param = New System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@" & pColNames(icount, 1)
            param.SourceColumn = pColNames(icount, 1)
            sqlCmd.Parameters.Add(param)
        Next

        Return sqlCmd
    End Function


    ''' <summary>
    ''' 購入成功した購入履歴を追加
    ''' </summary>
    ''' <param name="pKaisaibi"></param>
    ''' <param name="pKaijyoNo"></param>
    ''' <param name="pRaceNo"></param>
    ''' <param name="pKaime"></param>
    Public Sub KonyuRirekiTsuika(pKaisaibi As String, pKaijyoNo As String, pRaceNo As String, ByRef pKaime() As KeibaCom.KaimeCom.KaimeStruct)

        ' A Nothing array returns before any connection is opened, so nothing is written.
        If IsNothing(pKaime) Then Exit Sub

        Using sqlCon As SQLiteConnection = GetConnectDB()
            ' One transaction covers both reading the next purchase round and writing all rows, so
            ' either every flagged element is stored under that round or, on failure, none is.
            Using sqlTran As SQLiteTransaction = sqlCon.BeginTransaction

                Try
                    '今回使う購入回の連番を求める
                    Dim iKonyuKai As Integer = 1
                    Using sqlCmd As SQLiteCommand = sqlCon.CreateCommand()
                        ' IFNULL turns the MAX of no rows into 0. The first purchase for a race
                        ' therefore becomes round 1, and if rounds 1 and 2 already exist, MAX
                        ' returns 2 and this call uses round 3.
                        sqlCmd.CommandText = "SELECT IFNULL(MAX(KonyuKai),0) FROM " & TABLE_KONYURIREKI _
                                            & " WHERE Kaisaibi=@kaisaibi AND KaijyoNo=@kaijyoNo AND RaceNo=@raceNo"
                        sqlCmd.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                        sqlCmd.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
                        sqlCmd.Parameters.AddWithValue("@raceNo", pRaceNo)

                        ' ExecuteScalar returns an Object. KonyuKai is declared REAL, so the value
                        ' may come back as a Double; converting to Double first and then with CInt
                        ' handles both integer and real results.
                        iKonyuKai = CInt(Convert.ToDouble(sqlCmd.ExecuteScalar())) + 1

                    End Using

                    ' Every row written by this call shares one timestamp. The "/" in the format
                    ' is the current culture's date separator, so the stored text depends on the
                    ' machine's regional settings.
                    Dim strMakeDate As String = Now.ToString("yyyy/MM/dd HH:mm:ss")

                    Dim iNoId As Integer = 0
                    ' The loop starts at index 1, so element 0 is never read or stored. If the
                    ' array holds only element 0, the transaction commits with no rows.
                    For i = 1 To UBound(pKaime)
                        ' Only elements with tohyoFlg = 1 are stored, and NoId counts stored rows,
                        ' not array positions. For example, if elements 1 to 4 have flags 1, 0, 1,
                        ' 1, they are saved with NoId 1, 2 and 3 for elements 1, 3 and 4.
                        If pKaime(i).tohyoFlg = 1 Then
                            iNoId = iNoId + 1
                            Using sqlCmd As SQLiteCommand = sqlCon.CreateCommand()
                                ' A new command is created per row with fresh parameters, so
                                ' values from the previous row cannot carry over. Kachishiki is
                                ' stored as the text produced by ToString.
                                sqlCmd.CommandText = "INSERT INTO " & TABLE_KONYURIREKI &
                                    " (Kaisaibi,KaijyoNo,RaceNo,KonyuKai,NoId,Kachishiki,Kaime,KonyuKin,TorokuNichiji)" &
                                    " VALUES (@kaisaibi,@kaijyoNo,@raceNo,@konyuKai,@noId,@kachishiki,@kaime,@konyuKin,@torokuNichiji)"
                                sqlCmd.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                                sqlCmd.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
                                sqlCmd.Parameters.AddWithValue("@raceNo", pRaceNo)
                                sqlCmd.Parameters.AddWithValue("@konyuKai", iKonyuKai)
                                sqlCmd.Parameters.AddWithValue("@noId", iNoId)
                                sqlCmd.Parameters.AddWithValue("@kachishiki", pKaime(i).kachishiki.ToString)
                                sqlCmd.Parameters.AddWithValue("@kaime", pKaime(i).kaime)
                                sqlCmd.Parameters.AddWithValue("@konyuKin", pKaime(i).konyuKin)
                                sqlCmd.Parameters.AddWithValue("@torokuNichiji", strMakeDate)
                                sqlCmd.ExecuteNonQuery()

                            End Using
                        End If
                    Next i


                    'コミット
                    sqlTran.Commit()

                Catch ex As Exception

                    ' Rollback discards any rows inserted by this call before the error. Throw
                    ' then passes the original exception on, and the Using blocks dispose the
                    ' transaction and the connection.
                    sqlTran.Rollback()

                    Throw

                End Try

            End Using

        End Using


    End Sub

    ''' <summary>
    ''' 購入履歴のデータを取得
    ''' </summary>
    ''' <param name="pKaisaibi"></param>
    ''' <param name="pKaijyoNo"></param>
    ''' <param name="pRaceNo"></param>
    ''' <returns></returns>
    Public Function GetKonyuRireki(pKaisaibi As String, pKaijyoNo As String, pRaceNo As String) As DataTable
        ' Filled from the query below. A race with no purchase history gives a table with no rows.
        Dim dtbl As New DataTable

        Using sqlCon As SQLiteConnection = GetConnectDB()

            Using sqlCmd As SQLiteCommand = sqlCon.CreateCommand()
                ' Ordering by KonyuKai and then NoId returns rows in the order KonyuRirekiTsuika
                ' wrote them: rounds oldest first, and within a round in the order of the flagged
                ' array elements.
                sqlCmd.CommandText = "SELECT Kachishiki,Kaime,KonyuKin FROM " & TABLE_KONYURIREKI _
                                    & " WHERE Kaisaibi=@kaisaibi AND KaijyoNo=@kaijyoNo AND RaceNo=@raceNo" _
                                    & " ORDER BY KonyuKai ASC,NoId ASC"
                sqlCmd.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                sqlCmd.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
                sqlCmd.Parameters.AddWithValue("@raceNo", pRaceNo)

                Using sqlda As New SQLiteDataAdapter(sqlCmd)
                    ' The adapter copies the rows into dtbl, so the table stays usable after the
                    ' command and connection are disposed.
                    sqlda.Fill(dtbl)
                End Using

            End Using

        End Using

        ' The result is a disconnected copy; changes made to it are not written back to the
        ' database.
        Return dtbl

    End Function

    ''' <summary>
    ''' 購入履歴を削除する
    ''' </summary>
    ''' <param name="pSqlConn"></param>
    ''' <param name="pKaisaibi"></param>
    ''' <param name="pKaijyoNo"></param>
    ''' <param name="pRaceNo"></param>
    Public Sub KonyuRirekiSakujo(pSqlConn As SQLiteConnection, pKaisaibi As String, pKaijyoNo As String, pRaceNo As String)

        ' Works on the caller's connection, which must already be open, and does not close it, so
        ' the caller can combine this delete with other work on the same connection.
        Using sqlCmd As SQLiteCommand = pSqlConn.CreateCommand()

            Dim sqlWhere As New List(Of String)
            ' Each argument that is not empty adds one filter and its parameter. VB's string <>
            ' treats Nothing as equal to "", so a Nothing argument also skips its filter.
            If pKaisaibi <> "" Then
                sqlWhere.Add("Kaisaibi=@kaisaibi")
                sqlCmd.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
            End If

            If pKaijyoNo <> "" Then
                sqlWhere.Add("KaijyoNo=@kaijyoNo")
                sqlCmd.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
            End If

            If pRaceNo <> "" Then
                sqlWhere.Add("RaceNo=@raceNo")
                sqlCmd.Parameters.AddWithValue("@raceNo", pRaceNo)
            End If

            ' With all three arguments empty, no WHERE is added and every purchase-history row is
            ' deleted. Passing only pKaisaibi removes every race on that day; passing a date and a
            ' venue gives "DELETE FROM KONYURIREKI WHERE Kaisaibi=@kaisaibi AND
            ' KaijyoNo=@kaijyoNo".
            sqlCmd.CommandText = "DELETE FROM " & TABLE_KONYURIREKI &
            If(sqlWhere.Count = 0, "",
            " WHERE " & String.Join(" AND ", sqlWhere)
            )

            ' The count of deleted rows returned by ExecuteNonQuery is discarded, so callers
            ' cannot tell whether anything matched.
            sqlCmd.ExecuteNonQuery()

        End Using

    End Sub


End Module
