' Holds program-wide settings and shared helper objects used across the application: registry key
' names, endpoint and mail settings, display defaults, and one instance of each helper class.
' Field initializers run in declaration order, so the key names and APP_NAME are set before the
' registry helpers that use them are built. The license code in the same module reads
' REG_SECURITY_SUBKEY through RegistryUserCom and overwrites UserKbn.
Imports Kcommon
Imports KeibaCom

Module KeibaCommander2

    ''' <summary>
    ''' Groups a race's identifying strings (meeting day, venue number, race number, phone-closing
    ''' value) with three integer amounts for purchase, payout and balance.
    ''' </summary>
    Public Structure ShushiStruct
        Dim kaisaibi As String
        Dim kaijyoNo As String
        Dim raceNo As String
        Dim denwashimekiri As String
        Dim konyuKin As Integer
        Dim haraimodoshiKin As Integer
        Dim shushiKin As Integer
    End Structure


    ''' <summary>
    ''' モニター解像度横
    ''' </summary>
    Public MONITOR_SIZE_W As Integer = 1920
    ''' <summary>
    ''' モニター解像度縦
    ''' </summary>
    Public MONITOR_SIZE_H As Integer = 1080
    Public MONITOR_NAME As String = "フルＨＤ(FHD)"
    ''' <summary>
    ''' SofVerNo
    ''' </summary>
    Public SOFT_NO As String = "1"

    Public URL_MSG_DATA As String = "http://www.vendor.example/usermsg/usermsg.txt"

    '利用者状況確認URL
    Public SITE_PHP_PG_URL As String = "http://www.vendor.example/admin/"
    Public PHP_PG_GET_USERINFO As String = "pg_get_userinfo.php"
    Public PHP_PG_USERINFO_REGISTATION As String = "pg_userinfo_registation.php"

    '***↓↓送信元情報↓↓*****
    Public MAIL_ADD_FROM As String = "information@vendor.example"
    Public MAIL_ADD_TO As String = "admin@vendor.example"

    Public MAIL_ADD_TO_OEM As String = ""
    Public MAIL_SMTP_SERVER As String = "smtp.vendor.example"
    Public MAIL_SMTP_SERVER_ACCOUNT_ID As String = "information@vendor.example"
    Public MAIL_SMTP_SERVER_ACCOUNT_PWD As String = "YOUR_SMTP_PASSWORD"
    Public MAIL_SMTP_SERVER_PORT_NO As Integer = 587
    '***↑↑送信元情報↑↑*****

    Public APP_TITLE As String = "KeibaCommander2"
    ''' <summary>
    ''' Read from the assembly at module initialization and used below as the per-application
    ''' registry name.
    ''' </summary>
    Public APP_NAME As String = My.Application.Info.AssemblyName

    Public REG_COMPANY_KEY As String = "COMMANDER"
    Public REG_SECURITY_SUBKEY As String = "UserInfo"
    Public REG_SETTINGS_SUBKEY As String = "Settings"
    Public REG_ENV_SUBKEY As String = "Env"
    Public REG_LOGIN_SUBKEY As String = "Login"
    Public REG_ZANDAKA_SUBKEY As String = "Zandaka"
    Public REG_NYUKIN_SUBKEY As String = "Nyukin"
    Public REG_SEISAN_SUBKEY As String = "Seisan"
    Public REG_SHIKINHAIBUN_SUBKEY As String = "ShikinHaibun"
    Public REG_UMA_RACE1_SUBKEY As String = "UmaRace1"
    Public REG_UMA_RACE2_SUBKEY As String = "UmaRace2"
    Public REG_ODDS_HYO_SUBKEY As String = "OddsHyo"
    Public REG_KAIME_HYO_SUBKEY As String = "KaimeHyo"
    Public REG_KAIME_ADD_SUBKEY As String = "KaimeAdd"

    ''' <summary>
    ''' Default user class, replaced by the server's value after a successful authentication.
    ''' </summary>
    Public UserKbn As String = "1"
    Public OddsCom As OddsCom = New OddsCom()
    Public KaimeCom As KaimeCom = New KaimeCom()
    ''' <summary>
    ''' Built with the company key for both arguments, unlike RegistryCom below, which uses
    ''' APP_NAME. The license values are stored through this instance.
    ''' </summary>
    Public RegistryUserCom As RegistryCom = New RegistryCom(REG_COMPANY_KEY, REG_COMPANY_KEY)
    Public RegistryCom As RegistryCom = New RegistryCom(REG_COMPANY_KEY, APP_NAME)
    Public TypeChangeCom As TypeChangeCom = New TypeChangeCom()
    Public WebCom As WebCom = New WebCom()
    Public JraVan As JraVan = New JraVan()
    Public KeibaInfo As KeibaInfo = New KeibaInfo()
    Public IPAT As IPAT = New IPAT(1)
    Public Smappy As Smappy = New Smappy(1)
    Public DateTimeCom As DateTimeCom = New DateTimeCom()

    ''' <summary>
    ''' Default odds adjustment of 100 percent.
    ''' </summary>
    Public REG_INI_ODDS_ADJUSTMENT_PERCENTAGE As Integer = 100
    Public JRA_VAN_SETUP_URL As String = "http://jra-van.jp/dlb/sft/jv.html"
    Public JRA_VAN_KEY_SETUP_URL As String = "https://jra-van.jp/sup/"
End Module
