Imports System.Data.SQLite

''' <summary>
''' Downloads each enabled JV-Link data kind into the local SQLite tables, shows progress in five
''' label lines, and records the returned LastTime per DataSpec in JVDATA_ADMIN.
''' </summary>
Friend Class JraVanSetupDataForm

    ''' <summary>
    ''' Becomes 1 when JVOpen returns -504. From then on every fetch method on this form does
    ''' nothing. Each new form starts at 0.
    ''' </summary>
    Private _ServerMaintenanceFlg As Integer = 0

    ''' <summary>
    ''' 0 downloads as soon as the form is shown; any other value waits for the user. InitShori can
    ''' change 0 to 1.
    ''' </summary>
    Dim _Mode As Integer

    ''' <summary>
    ''' Created and initialised in the constructor. If JVInit does not return 0, the application
    ''' ends before any JVOpen.
    ''' </summary>
    Dim _AxJVLink As JVDTLabLib.JVLink
    ''' <summary>
    ''' One accessor per target table, created with the form and reused for every record of every
    ''' fetch.
    ''' </summary>
    Dim DBAccessSchedule As New DBAccessSchedule
    ''' <summary>
    ''' Receives RA records from two fetches. GetJraVanDataRACE passes them through the venue rule
    ''' first. GetJraVanDataDIFN stores them only while KAIGAI_CHIHO_TorikomiFlg is 1. Both hand the
    ''' raw record buffer to the same EntryRace.
    ''' </summary>
    Dim DBAccessRace As New DBAccessRace
    ''' <summary>
    ''' Receives SE records from both the RACE and DIFN fetches. GetJraVanData also calls it for
    ''' UpdateKettoInfo and UpdateZensoInfo, which run after all enabled fetches have ended and
    ''' receive this form as their only argument.
    ''' </summary>
    Dim DBAccessUmaRace As New DBAccessUmaRace
    ''' <summary>
    ''' Fed only by HR records in the RACE fetch, and only while HR_TorikomiFlg is 1.
    ''' </summary>
    Dim DBAccessHarai As New DBAccessHarai
    ''' <summary>
    ''' Target of O1 records in the RACE fetch. O2 to O6 map in order onto the next five accessors.
    ''' Each needs ODDS_TorikomiFlg plus its own O1 to O6 flag.
    ''' </summary>
    Dim DBAccessOddsTFWAKUJK As New DBAccessOddsTFWAKUJK
    Dim DBAccessOdds2RFJK As New DBAccessOdds2RFJK
    ''' <summary>
    ''' The field names for O3 to O6 drop the JK suffix of their types. When tracing where an odds
    ''' type is stored, search by the Entry method name as well as by the field.
    ''' </summary>
    Dim DBAccessOddsWide As New DBAccessOddsWideJK
    Dim DBAccessOdds2RT As New DBAccessOdds2RTJK
    Dim DBAccessOdds3RF As New DBAccessOdds3RFJK
    Dim DBAccessOdds3RT As New DBAccessOdds3RTJK
    ''' <summary>
    ''' Stores UM records from the DIFN fetch when DIFN_UM_TorikomiFlg is 1. The next accessor does
    ''' the same for KS records under DIFN_KS_TorikomiFlg.
    ''' </summary>
    Dim DBAccessUma As New DBAccessUma
    Dim DBAccessKishu As New DBAccessKishu
    ''' <summary>
    ''' Only HN records from the BLDN fetch reach this accessor. The following three serve, in
    ''' order, the CS records of COMM, the HC records of SLOP and the WC records of WOOD, each
    ''' through an EntryData method.
    ''' </summary>
    Dim DBAccessHanshoku As New DBAccessHanshoku
    Dim DBAccessCourse As New DBAccessCourse
    Dim DBAccessChokyoHanro As New DBAccessChokyoHanro
    Dim DBAccessChokyoWood As New DBAccessChokyoWood


    ''' <summary>
    ''' pMode 0 downloads on Shown and then closes; any other value shows the date picker for a
    ''' manual refetch. InitShori may turn mode 0 into mode 1, which is why visibility is decided
    ''' after it runs.
    ''' </summary>
    Sub New(ByVal pMode As Integer)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _Mode = pMode

        Me.Icon = My.Resources.softicon

        ' An exception while creating or initialising JVLink is reported as an installation
        ' problem. The setup page is opened, and End stops the application before the form
        ' appears.
        Try
            '起動直後の初期化
            _AxJVLink = New JVDTLabLib.JVLink
            Dim rtn As Integer
            ' JVInit runs once per form, here. Every later JVOpen in the fetch methods reuses this
            ' same JVLink instance, and each fetch ends with JVClose rather than with a new
            ' JVInit.
            rtn = _AxJVLink.JVInit("UNKNOWN")
            ' A non-zero JVInit result shows GetJVInitError's text and ends the application, so
            ' the form is never shown.
            If (rtn <> 0) Then
                ' The box is owned by this form although it has not been shown yet. End follows as
                ' soon as the user dismisses it.
                MessageBox.Show(Me, JraVan.GetJVInitError(rtn), APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End If
        Catch ex As Exception
            MessageBox.Show(Me, "JV-Linkが正しくインストールされているかご確認ください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' WebNavigate1 must come before End, because no statement after End executes.
            Call WebCom.WebNavigate1(JRA_VAN_SETUP_URL)
            End
        End Try

        ' Only mode 0 reads JVDATA_ADMIN here. In manual mode BtnOK overwrites every LastTime
        ' before fetching, so the stored values are not needed.
        If _Mode = 0 Then

            ' InitShori has no Catch of its own, and none surrounds this call. A failure reading
            ' JVDATA_ADMIN therefore leaves the constructor with that exception, and the caller
            ' gets no form.
            Call InitShori()

        End If

        ' This check must stay after InitShori. An empty JVDATA_ADMIN table turns mode 0 into mode
        ' 1, so a first run shows the date picker and buttons instead of downloading at once, and
        ' the Shown handler then does nothing.
        If _Mode = 0 Then
            ' Mode 0 hides the date picker, its label and all three buttons. Only the message
            ' labels, the file-name label and the progress bar remain for the automatic run.
            DateTimePicker1.Visible = False
            LblWork1.Visible = False
            BtnOK.Visible = False
            BtnDbRestruct.Visible = False
            BtnCancel.Visible = False
        Else
            ' REG_JRAVAN_FIRST_FROMTIME must begin with yyyyMMdd. Its first eight characters
            ' become "yyyy/MM/dd" for CDate, which throws if they do not form a valid date, and no
            ' Catch surrounds this line.
            DateTimePicker1.Value = CDate(Mid(JraVanSetInfo.REG_JRAVAN_FIRST_FROMTIME, 1, 4) & "/" & Mid(JraVanSetInfo.REG_JRAVAN_FIRST_FROMTIME, 5, 2) & "/" & Mid(JraVanSetInfo.REG_JRAVAN_FIRST_FROMTIME, 7, 2))

            ' Manual mode shows the same five controls, so the user picks BtnOK, BtnDbRestruct or
            ' BtnCancel. Nothing downloads until BtnOK is clicked, because the Shown handler acts
            ' only in mode 0.
            DateTimePicker1.Visible = True
            LblWork1.Visible = True
            BtnOK.Visible = True
            BtnDbRestruct.Visible = True
            BtnCancel.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Copies LastTime for each DataSpec found in JVDATA_ADMIN into JraVanSetInfo. Rows with an
    ''' unknown DataSpec are ignored. A field whose DataSpec has no row keeps whatever value it
    ''' already had. A DBNull LastTime is turned into a string by DBNull2Str.
    ''' </summary>
    Private Sub InitShori()

        Dim wSQL As New System.Text.StringBuilder("")
        Dim wDataSpec As String = ""
        Dim wLastTime As String = ""

        ' The connection is obtained before the Try. If GetConnectDB itself throws, there is
        ' nothing to dispose, and the exception goes straight to the caller.
        Dim con As SQLiteConnection = DBManager.GetConnectDB()

        Try

            wSQL.Clear()
            ' Every column is read, but only DataSpec and LastTime are used below.
            wSQL.Append("SELECT * FROM JVDATA_ADMIN")
            Using da As New SQLiteDataAdapter(wSQL.ToString, con)
                Using dataTable As New DataTable
                    ' Fill opens a closed connection for the query and returns it to its previous
                    ' state, which is standard ADO.NET adapter behaviour, so no explicit Open is
                    ' needed here.
                    da.Fill(dataTable)
                    If dataTable.Rows.Count = 0 Then
                        ' No fetch has been recorded yet, so switch to the manual mode where the
                        ' user picks a start date. The Shown handler only starts downloading while
                        ' _Mode is still 0.
                        _Mode = 1
                    Else
                        ' Rows are applied in the order Fill returns them. If two rows carried the
                        ' same DataSpec, the later row would overwrite the earlier one's LastTime
                        ' in JraVanSetInfo.
                        For i As Integer = 0 To dataTable.Rows.Count - 1
                            ' Both columns pass through DBNull2Str, so a null cell reaches the
                            ' String variables as a string rather than as DBNull.
                            wDataSpec = TypeChangeCom.DBNull2Str(dataTable.Rows(i).Item("DataSpec"))
                            wLastTime = TypeChangeCom.DBNull2Str(dataTable.Rows(i).Item("LastTime"))
                            ' The chain checks the fourteen _DataSpec fields in turn and stops at
                            ' the first match. A DataSpec equal to none of them leaves
                            ' JraVanSetInfo unchanged for that row.
                            If wDataSpec = JraVanSetInfo._DataSpecYSCH Then
                                JraVanSetInfo._LastTimeYSCH = wLastTime
                            ElseIf wDataSpec = JraVanSetInfo._DataSpecTOKU Then
                                JraVanSetInfo._LastTimeTOKU = wLastTime
                            ElseIf wDataSpec = JraVanSetInfo._DataSpecRACE Then
                                JraVanSetInfo._LastTimeRACE = wLastTime
                            ElseIf wDataSpec = JraVanSetInfo._DataSpecDIFN Then
                                JraVanSetInfo._LastTimeDIFN = wLastTime
                            ElseIf wDataSpec = JraVanSetInfo._DataSpecBLDN Then
                                JraVanSetInfo._LastTimeBLDN = wLastTime
                            ElseIf wDataSpec = JraVanSetInfo._DataSpecMING Then
                                JraVanSetInfo._LastTimeMING = wLastTime
                            ElseIf wDataSpec = JraVanSetInfo._DataSpecSNPN Then
                                JraVanSetInfo._LastTimeSNPN = wLastTime
                            ElseIf wDataSpec = JraVanSetInfo._DataSpecSLOP Then
                                JraVanSetInfo._LastTimeSLOP = wLastTime
                            ElseIf wDataSpec = JraVanSetInfo._DataSpecHOSN Then
                                JraVanSetInfo._LastTimeHOSN = wLastTime
                            ElseIf wDataSpec = JraVanSetInfo._DataSpecHOYU Then
                                JraVanSetInfo._LastTimeHOYU = wLastTime
                            ElseIf wDataSpec = JraVanSetInfo._DataSpecCOMM Then
                                JraVanSetInfo._LastTimeCOMM = wLastTime
                            ElseIf wDataSpec = JraVanSetInfo._DataSpecWOOD Then
                                JraVanSetInfo._LastTimeWOOD = wLastTime
                            ElseIf wDataSpec = JraVanSetInfo._DataSpecTCVN Then
                                JraVanSetInfo._LastTimeTCVN = wLastTime
                            ElseIf wDataSpec = JraVanSetInfo._DataSpecRCVN Then
                                JraVanSetInfo._LastTimeRCVN = wLastTime
                            End If
                        Next
                    End If
                End Using
            End Using

        Finally
            ' Disposes the connection even when Fill throws. The exception itself is not caught
            ' here and goes to the caller.
            If con Is Nothing = False Then con.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Refetches every data kind from the picked date. The values are set only in memory; each
    ''' JVDATA_ADMIN row changes only when its own fetch completes. For YSCH this also deletes
    ''' SCHEDULE rows from the picked year onward.
    ''' </summary>
    Private Sub BtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK.Click

        ' Exceptions from the assignments or from GetJraVanData go to ExceptionProcess, and the
        ' Finally still closes the form afterwards.
        Try

            ' The picked day at 00:00:00 as 14 characters: the date as yyyyMMdd followed by
            ' "000000".
            Dim wTime As String = DateTimePicker1.Value.ToString("yyyyMMdd") & "000000"

            ' Every kind gets the same from-time. For YSCH the value is later cut down to its
            ' year, so only the picked year matters there, while the other kinds start from the
            ' picked day itself.
            JraVanSetInfo._LastTimeYSCH = wTime
            JraVanSetInfo._LastTimeTOKU = wTime
            JraVanSetInfo._LastTimeRACE = wTime
            JraVanSetInfo._LastTimeDIFN = wTime
            JraVanSetInfo._LastTimeBLDN = wTime
            JraVanSetInfo._LastTimeMING = wTime
            JraVanSetInfo._LastTimeSNPN = wTime
            JraVanSetInfo._LastTimeSLOP = wTime
            JraVanSetInfo._LastTimeHOSN = wTime
            JraVanSetInfo._LastTimeHOYU = wTime
            JraVanSetInfo._LastTimeCOMM = wTime
            JraVanSetInfo._LastTimeWOOD = wTime
            JraVanSetInfo._LastTimeTCVN = wTime
            JraVanSetInfo._LastTimeRCVN = wTime

            ' Each fetch reads its own _LastTime field, so the values set above reach JVOpen
            ' unchanged, apart from YSCH's rewind to 1 January. A failed fetch leaves JVDATA_ADMIN
            ' as it was, while the in-memory value stays at the picked time.
            Call GetJraVanData()

        Catch ex As Exception
            ' ExceptionProcess is the single error reporter used throughout the form. After it
            ' returns, the Finally still closes the form.
            Call ExceptionProcess(ex)
        Finally
            ' The form closes after one run whether the fetch succeeded or not.
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Runs each enabled data kind in a fixed order. Each fetch method catches its own exceptions,
    ''' so a failure in one kind does not stop the later ones; only a -301 to -303 open result ends
    ''' the application.
    ''' </summary>
    Private Sub GetJraVanData()

        ' This method only checks flags and calls fetch methods, and those catch their own errors.
        ' This Catch therefore mainly receives failures from the flag reads and from the two
        ' UmaRace updates at the end.
        Try

            ' A flag must equal exactly 1; any other value, including 0, skips that kind. The
            ' fetches called here run in the order YSCH, RACE, DIFN, BLDN, SLOP, COMM, WOOD.
            If JraVanSetInfo.YSCH_TorikomiFlg = 1 Then
                Call GetJraVanDataYSCH()
            End If

            ' RACE runs before DIFN. Within one run, the RA and SE rows that DIFN stores through
            ' the same accessors are therefore entered after those from RACE.
            If JraVanSetInfo.RACE_TorikomiFlg = 1 Then
                Call GetJraVanDataRACE()
            End If

            If JraVanSetInfo.DIFN_TorikomiFlg = 1 Then
                Call GetJraVanDataDIFN()
            End If

            If JraVanSetInfo.BLDN_TorikomiFlg = 1 Then
                Call GetJraVanDataBLDN()
            End If

            If JraVanSetInfo.MING_TorikomiFlg = 1 Then
            End If

            If JraVanSetInfo.SNPN_TorikomiFlg = 1 Then
            End If

            If JraVanSetInfo.SLOP_TorikomiFlg = 1 Then
                Call GetJraVanDataSLOP()
            End If

            If JraVanSetInfo.HOSN_TorikomiFlg = 1 Then
            End If

            If JraVanSetInfo.HOYU_TorikomiFlg = 1 Then
            End If

            If JraVanSetInfo.COMM_TorikomiFlg = 1 Then
                Call GetJraVanDataCOMM()
            End If

            If JraVanSetInfo.WOOD_TorikomiFlg = 1 Then
                Call GetJraVanDataWOOD()
            End If

            If JraVanSetInfo.TCVN_TorikomiFlg = 1 Then
            End If

            If JraVanSetInfo.RCVN_TorikomiFlg = 1 Then
            End If

            ' These run after every enabled fetch has finished, been skipped or failed.
            If JraVanSetInfo.RACE_UpdateKettoInfoFlg = 1 Then
                ' Both updates are called even when the -504 flag made every fetch above return at
                ' once. This form is passed as their only argument.
                Call DBAccessUmaRace.UpdateKettoInfo(Me)
            End If
            If JraVanSetInfo.RACE_UpdateZensoInfoFlg = 1 Then
                Call DBAccessUmaRace.UpdateZensoInfo(Me)
            End If

        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Fetches the YSCH kind into SCHEDULE. Unlike the other kinds, it always refetches from
    ''' 1 January of the from-time's year and, once the download has finished, deletes the rows
    ''' from that year onward before reading.
    ''' CreateScheduleDaigaeData then runs after a complete read.
    ''' </summary>
    Private Sub GetJraVanDataYSCH()

        Dim iDataSpec As String
        Dim iFromTime As String
        ' Starts at 1 and is set to 1 again below. Only the one-year cutoff raises it to 4 before
        ' JVOpen.
        Dim iOption As Integer = 1
        ' Local, so each call starts from 0, and a previous kind's final count cannot end this
        ' method's polling loop early.
        Dim curDataIndex As Integer
        ' JVOpen writes totalDataSize and downloadCount through its argument list. Only
        ' totalDataSize is read afterwards, for the bar and the loop.
        Dim totalDataSize As Integer
        Dim downloadCount As Integer
        Dim rtn As Integer
        ' Starts empty and is filled by JVOpen. It is kept through the download and read phases
        ' and becomes the LastTime saved at the very end.
        Dim OrgFName As String = ""
        Dim wlineMsg As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wDSpn As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wKdsh As System.Text.StringBuilder = New System.Text.StringBuilder("")
        ' Used twice: first for the SCHEDULE DELETE text, then cleared and reused for the
        ' JVDATA_ADMIN SELECT.
        Dim wDeleSQL As New System.Text.StringBuilder("")

        Try

            ' Skips the whole fetch, including the SCHEDULE delete, once a -504 result has been
            ' seen on this form.
            If _ServerMaintenanceFlg = 0 Then

                ' The controls stay disabled for the rest of the run. The fetch methods never
                ' enable them again, because the form closes afterwards.
                Call ButtonState(False)

                ' iDataSpec is the key sent to JVOpen, the first part of most label lines and the
                ' DataSpec of the JVDATA_ADMIN row written at the end.
                iDataSpec = JraVanSetInfo._DataSpecYSCH
                ' The stored LastTime is copied before it is cut, so JraVanSetInfo._LastTimeYSCH
                ' itself keeps its full value for the rest of the run.
                iFromTime = JraVanSetInfo._LastTimeYSCH
                iOption = 1

                OrgFName = ""

                ' Only the year is kept, followed by "0101000000", giving a 14-character from-time
                ' at 00:00:00 on 1 January. A LastTime starting with year Y is sent as Y &
                ' "0101000000" whatever month, day and time it held.
                iFromTime = Mid(iFromTime, 1, 4) & "0101000000"

                ' Builds "yyyy/MM/dd HH:mm:ss～" from the rewound from-time. With a four-character
                ' year in front, it shows that year followed by /01/01 00:00:00. LblMsg is
                ' separate from lblMsg1 to lblMsg5 and SetDspMsg never touches it, so this text
                ' stays until the next fetch overwrites it.
                wKdsh.Clear()
                wKdsh.Append(Mid(iFromTime, 1, 4))
                wKdsh.Append("/")
                wKdsh.Append(Mid(iFromTime, 5, 2))
                wKdsh.Append("/")
                wKdsh.Append(Mid(iFromTime, 7, 2))
                wKdsh.Append(" ")
                wKdsh.Append(Mid(iFromTime, 9, 2))
                wKdsh.Append(":")
                wKdsh.Append(Mid(iFromTime, 11, 2))
                wKdsh.Append(":")
                wKdsh.Append(Mid(iFromTime, 13, 2))
                wKdsh.Append("～")
                LblMsg.Text = wKdsh.ToString()

                ' Both sides are 14-character digit strings, so string comparison follows time
                ' order. The right side is today minus one year with "999999" in place of HHmmss,
                ' and that sorts above any real time. A from-time at 23:59:59 on the cutoff day
                ' therefore still selects option 4, while anything later keeps option 1.
                If iFromTime <= DateTimeCom.GetDateAddFormat( _
                     DateInterval.Year, -1, Now, "yyyyMMdd999999") Then
                    ' From-times at or before the cutoff string use option 4; later ones keep
                    ' option 1. The integer is passed to JVOpen unchanged, and nothing else in
                    ' this method reads it.
                    iOption = 4
                End If

                ' A named mutex is shared across processes. This serializes the JVOpen and
                ' download-polling phase with any other code that opens a mutex named "JV-LINK".
                ' WaitOne has no timeout and blocks the UI thread until the mutex is free.
                Using mutex As New System.Threading.Mutex(False, "JV-LINK")

                    ' This inner Try exists so that ReleaseMutex runs on every exit from the wait,
                    ' open and poll phase. The outer Try still does the error reporting and the
                    ' label and JVClose cleanup.
                    Try

                        ' The constructor's False means the mutex is not owned on creation.
                        ' Ownership starts only here, and that ownership is what ReleaseMutex in
                        ' the Finally undoes.
                        mutex.WaitOne()
                        ' JVOpen fills the last three arguments. totalDataSize drives the progress
                        ' loop, and OrgFName is saved as this DataSpec's next LastTime.
                        rtn = _AxJVLink.JVOpen(iDataSpec, iFromTime, iOption, downloadCount, totalDataSize, OrgFName)

                        ' A zero result continues. -1 and -2 leave quietly with no message, and
                        ' -504 sets _ServerMaintenanceFlg. Any other code shows GetJVOpenError's
                        ' text first. Every non-zero exit skips the JVDATA_ADMIN update, so
                        ' LastTime keeps its old value and the next run asks for the same range
                        ' again.
                        If rtn = 0 Then
                        ElseIf rtn = -1 Then
                            ' Leaving here still runs both Finally blocks. The mutex is released,
                            ' the five message lines and the file name are blanked, and JVClose is
                            ' called.
                            Exit Sub
                        ElseIf rtn = -2 Then
                            ' Handled exactly like -1: no message box, no label text and no
                            ' JVDATA_ADMIN change.
                            Exit Sub
                        ElseIf rtn = -504 Then
                            ' Once set, every later GetJraVanData* call on this form skips its
                            ' whole body, because each is guarded by _ServerMaintenanceFlg = 0 and
                            ' nothing here resets the flag.
                            _ServerMaintenanceFlg = 1
                            ' The flag is set before leaving. GetJraVanData still calls the
                            ' remaining enabled kinds, but each returns at once through its guard.
                            Exit Sub
                        Else
                            ' No owner window is passed here, unlike the constructor's message
                            ' boxes. GetJVOpenError supplies the text for the code.
                            MessageBox.Show(JraVan.GetJVOpenError(rtn), APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            ' Codes -303, -302 and -301 open the key setup page, and End then
                            ' stops the application outright. Finally blocks do not run on that
                            ' path, including ReleaseMutex, JVClose and the label clearing.
                            If -303 <= rtn And rtn <= -301 Then
                                ' Opened only for the three codes -303, -302 and -301.
                                ' Neighbouring values such as -300 or -304 fall to the plain Exit
                                ' Sub below after their message.
                                Call WebCom.WebNavigate1(JRA_VAN_KEY_SETUP_URL)
                                End
                            Else
                                ' Any other error code leaves like -1 and -2 once its message box
                                ' is closed, keeping the stored LastTime.
                                Exit Sub
                            End If
                        End If

                        If rtn <> 0 Then
                            Call SetDspMsg(iDataSpec, JraVan.GetJVOpenError(rtn), "", "", "")
                            Exit Sub
                        End If

                        ' With totalDataSize 0 the bar stays hidden and the polling loop below is
                        ' skipped entirely, so reading starts at once.
                        If 0 <> totalDataSize Then
                            ' The bar appears only for a non-zero size, so a kind with nothing to
                            ' download never shows it.
                            ProgressBar1.Visible = True
                            ProgressBar1.Minimum = 0
                            ' Maximum equals totalDataSize, so the JVStatus count that ends the
                            ' loop also fills the bar.
                            ProgressBar1.Maximum = totalDataSize
                        End If

                        ' Polls once a second until JVStatus reports a count equal to
                        ' totalDataSize. curDataIndex starts at 0, the Integer default, so the
                        ' loop is entered whenever totalDataSize is positive.
                        Do While (curDataIndex < totalDataSize) AndAlso (0 <> totalDataSize)

                            ' JVStatus returns either a count compared against totalDataSize or a
                            ' negative code. The three codes checked next end the fetch, and any
                            ' other negative only skips the bar update.
                            curDataIndex = _AxJVLink.JVStatus()

                            ' Each of these three exits runs both Finally blocks. The mutex is
                            ' released and JVClose runs, and the status text written here is
                            ' blanked again by the outer Finally before the method returns.
                            If curDataIndex = -502 Then
                                Call SetDspMsg(iDataSpec, "JVStatus Error:ダウンロード失敗", "", "", "")
                                Exit Sub
                            ElseIf curDataIndex = -203 Then
                                Call SetDspMsg(iDataSpec, "JVStatus Error:JVOpenが行なわれていない", "", "", "")
                                Exit Sub
                            ElseIf curDataIndex = -201 Then
                                Call SetDspMsg(iDataSpec, "JVStatus Error:JVinitが行なわれていない", "", "", "")
                                Exit Sub
                            End If

                            ' ProgressBar.Value throws ArgumentOutOfRangeException outside
                            ' Minimum..Maximum, so only counts from 0 to totalDataSize are
                            ' assigned. Negative codes other than the three handled above keep
                            ' curDataIndex below totalDataSize, so polling simply continues.
                            If Not (curDataIndex < 0) Then
                                'readDataがtotalDataSizeを超えないようにするため、curDataIndexがtotalDataSizeを超えていた場合には更新しないようにする
                                If Not (curDataIndex > totalDataSize) Then
                                    ProgressBar1.Value = curDataIndex
                                    ' Refresh repaints the bar at once instead of waiting for the
                                    ' next paint message.
                                    ProgressBar1.Refresh()
                                End If
                            End If


                            ' SetDspMsg calls Application.DoEvents, which keeps the window
                            ' painting between the one-second sleeps. ButtonState(False) above
                            ' keeps the buttons from being clicked while messages are pumped.
                            Call SetDspMsg(iDataSpec, "ファイルダウンロード中です", "", "", "")
                            ' The sleep blocks the UI thread for one second per poll. A download
                            ' that needs k polls takes at least k seconds, and the window handles
                            ' input only during SetDspMsg's DoEvents. The loop has no time limit
                            ' of its own.
                            System.Threading.Thread.Sleep(1000)

                        Loop

                    Catch ex As Exception
                        ' Rethrowing with no argument keeps the original stack trace. The outer
                        ' Catch reports it after ReleaseMutex has run.
                        Throw
                    Finally
                        ' Runs on every exit from the Try, including the Exit Sub branches, so a
                        ' normal return never leaves the mutex owned. Records are read with JVGets
                        ' only after it is released.
                        mutex.ReleaseMutex()
                    End Try

                End Using

                ' A separate connection is opened just for the delete and disposed by Using before
                ' the read loop starts.
                Using conDelete As SQLiteConnection = DBManager.GetConnectDB
                    ' Removes SCHEDULE rows for the from-time's year and every later year, once
                    ' the download has finished, as the from-time was rewound to 1 January of that
                    ' same year so those rows are read again below. Kaisaibiyyyy is compared with a
                    ' four-character year string.
                    wDeleSQL.Append("DELETE FROM SCHEDULE WHERE Kaisaibiyyyy >= @Kaisaibiyyyy")
                    Using cmd As SQLiteCommand = conDelete.CreateCommand
                        cmd.CommandText = wDeleSQL.ToString
                        ' The parameter is the first four characters of iFromTime, the same year
                        ' JVOpen was asked to start from. The rows removed are therefore the years
                        ' the read loop below refills.
                        cmd.Parameters.AddWithValue("@Kaisaibiyyyy", Mid(iFromTime, 1, 4))
                        ' The delete runs after the download but before any record is read. If the
                        ' read loop later stops on a JVGets error, the removed rows stay removed,
                        ' and the unchanged LastTime makes the next YSCH run request the same
                        ' years again.
                        cmd.ExecuteNonQuery()
                    End Using
                End Using

                ' Hidden before reading starts. During the read phase progress shows only through
                ' the labels.
                ProgressBar1.Visible = False

                'バッファの確保
                Dim buff As Byte() = New Byte(0) {}
                'バッファサイズ
                Dim buffSize As Integer = 200000
                'ダウンロードするデータ数だけレコードを読み込む
                Dim fName As String = ""

                ' These three hold fields taken from the current record for the label lines only,
                ' and each record overwrites them.
                Dim recType As String
                Dim topStr As String
                Dim kaisaiYmd As String

                ' Assigned by JVGets before its first test, so the initial 0 has no effect on the
                ' loop.
                Dim intJVGets As Integer = 0
                Do
                    ' The array is reset to one element before each call; JVGets supplies the
                    ' record through it, up to the buffSize passed.
                    ReDim buff(0)
                    ' buffSize is the limit passed with the array. fName receives a string that is
                    ' shown on lblFileName for every record read.
                    intJVGets = _AxJVLink.JVGets(buff, buffSize, fName)
                    If intJVGets > 0 Then
                        ' Every record begins with a two-character type at positions 1 and 2,
                        ' which decides the table the record goes to, if any.
                        recType = TypeChangeCom.byte2str(buff, 1, 2)
                        ' The file label is updated for every record, skipped ones included, and
                        ' SetDspFileName pumps messages each time, so its cost grows with the
                        ' record count.
                        Call SetDspFileName(fName)
                        ' Only YS records are stored. Every other type is shown as SKIP and passed
                        ' to JVSkip.
                        If recType = "YS" Then

                            ' The eight characters at 12 are shown as yyyy/MM/dd, and the two at
                            ' 20 are a code passed to KeibaInfo.GetKaijyoName for the label.
                            kaisaiYmd = TypeChangeCom.byte2str(buff, 12, 8)
                            ' Two characters starting right after the eight-character date at 12
                            ' to 19, so the code occupies positions 20 and 21.
                            topStr = TypeChangeCom.byte2str(buff, 20, 2)

                            wlineMsg.Clear()
                            wlineMsg.Append(iDataSpec)
                            wlineMsg.Append(":")
                            wlineMsg.Append(recType)
                            wDSpn.Clear()
                            wDSpn.Append("開催日:")
                            wDSpn.Append(Mid(kaisaiYmd, 1, 4))
                            wDSpn.Append("/")
                            wDSpn.Append(Mid(kaisaiYmd, 5, 2))
                            wDSpn.Append("/")
                            wDSpn.Append(Mid(kaisaiYmd, 7, 2))
                            wKdsh.Clear()
                            wKdsh.Append(topStr)
                            wKdsh.Append(":")
                            wKdsh.Append(KeibaInfo.GetKaijyoName(topStr))
                            Call SetDspMsg(wlineMsg.ToString(), wDSpn.ToString(), wKdsh.ToString(), "", "")
                            ' The whole raw record buffer is handed over; field extraction for the
                            ' table happens in EntrySchedule.
                            Call DBAccessSchedule.EntrySchedule(buff)
                        Else
                            Call SetDspMsg(iDataSpec, "SKIP", "", "", "")
                            ' JVSkip is called after JVGets has already returned this record. The
                            ' loop then asks JVGets for the next one.
                            _AxJVLink.JVSkip()
                        End If
                    ElseIf intJVGets = -1 Then
                    ElseIf intJVGets = 0 Then
                        ' Only 0 ends the loop normally. -1 falls through the empty branch above,
                        ' and the loop calls JVGets again.
                        Exit Do
                    ElseIf intJVGets < -1 Then
                        ' GetJVReadError turns the code into text for the first label line. The
                        ' outer Finally blanks that line again before the method returns, so the
                        ' text is visible only briefly.
                        Call SetDspMsg(iDataSpec, JraVan.GetJVReadError(intJVGets), "", "", "")
                        ' Leaves before the JVDATA_ADMIN update, so the next run of this DataSpec
                        ' starts again from the old LastTime.
                        Exit Sub
                    End If
                Loop

                'コントロールデータに登録
                wDeleSQL.Clear()
                ' One JVDATA_ADMIN row per DataSpec is expected. With exactly one row it is
                ' updated; otherwise a new row is added and inserted. SQLiteDataAdapter.Update
                ' sends Modified rows through UpdateCommand and Added rows through InsertCommand,
                ' so only the command that matches is set.
                wDeleSQL.Append("SELECT * FROM JVDATA_ADMIN WHERE DataSpec = @DataSpec")

                Using con As SQLiteConnection = DBManager.GetConnectDB()
                    Using da As New SQLiteDataAdapter(wDeleSQL.ToString, con)
                        da.SelectCommand.Parameters.AddWithValue("@DataSpec", iDataSpec)
                        Using dataTable As New DataTable
                            ' The SELECT is filtered by DataSpec, so the result normally has zero
                            ' rows on the first fetch of this kind and one row afterwards.
                            da.Fill(dataTable)
                            If dataTable.Rows.Count = 1 Then
                                ' GetSqlUpdateCmd builds the command from the table name and
                                ' column list held by DBManager. The LastTime assignment below
                                ' marks the loaded row as Modified, which makes Update use this
                                ' command.
                                da.UpdateCommand = DBManager.GetSqlUpdateCmd(con, DBManager.TABLE_JVDATA_ADMIN, DBManager.COL_JVDATA_ADMIN)
                            Else
                                da.InsertCommand = DBManager.GetSqlInsertCmd(con, DBManager.TABLE_JVDATA_ADMIN, DBManager.COL_JVDATA_ADMIN)
                                ' Rows.Add() with no values appends an empty row in the Added
                                ' state, and only DataSpec and LastTime are set on it below.
                                dataTable.Rows.Add()
                                dataTable.Rows(0).Item("DataSpec") = iDataSpec
                            End If
                            ' InitShori loads this back as LastTime, and the next fetch of this
                            ' DataSpec passes it to JVOpen as the from-time. It is written only
                            ' after JVGets has returned 0.
                            dataTable.Rows(0).Item("LastTime") = OrgFName
                            ' Update sends only changed rows, so the single row goes once through
                            ' whichever command was set above.
                            da.Update(dataTable)
                        End Using
                    End Using
                End Using

                ' Runs only after the read loop reached its end and JVDATA_ADMIN was written.
                ' Every earlier Exit Sub skips it.
                Call DBAccessSchedule.CreateScheduleDaigaeData()

            End If

        Catch ex As Exception
            ' The error is handled here instead of being rethrown, so GetJraVanData goes on with
            ' the next data kind.
            Call ExceptionProcess(ex)
        Finally
            ' Runs after every exit, including Exit Sub inside the mutex block. JVClose is called
            ' even when the _ServerMaintenanceFlg guard skipped JVOpen.
            Call SetDspMsg("", "", "", "", "")
            ' Blanks the file label. Together with the blank SetDspMsg, this leaves the window
            ' empty between one kind and the next.
            Call SetDspFileName("")
            ' Each kind opens and closes its own JV-Link session, so the next fetch's JVOpen
            ' starts from a closed state.
            _AxJVLink.JVClose()
        End Try

    End Sub
    ''' <summary>
    ''' Fetches the RACE kind. RA, SE, HR and O1 to O6 records go to their tables, and other types
    ''' are skipped. The open, poll and JVDATA_ADMIN steps match GetJraVanDataYSCH, without the
    ''' SCHEDULE delete or year rewind, so the stored LastTime is used as it is.
    ''' </summary>
    Private Sub GetJraVanDataRACE()

        ' Same local layout as the YSCH fetch, with additional StringBuilders for the fourth and
        ' fifth label lines (wNum and wKbn).
        Dim iDataSpec As String
        Dim iFromTime As String
        Dim wlineMsg As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim iOption As Integer = 1
        ' Local and reset on every call, for the same reason as in GetJraVanDataYSCH.
        Dim curDataIndex As Integer
        Dim totalDataSize As Integer
        Dim downloadCount As Integer
        Dim rtn As Integer
        Dim OrgFName As String = ""
        Dim wRcDate As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wComp As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wSsR As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wNum As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wKbn As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wDeleSQL As New System.Text.StringBuilder("")

        Try

            If _ServerMaintenanceFlg = 0 Then

                Call ButtonState(False)

                ' No year rewind here. The from-time is exactly the stored or picked LastTime, so
                ' a 14-character yyyyMMddHHmmss value is shown and sent as it is.
                iDataSpec = JraVanSetInfo._DataSpecRACE
                iFromTime = JraVanSetInfo._LastTimeRACE

                iOption = 1

                OrgFName = ""

                wlineMsg.Clear()
                ' Shows the from-time as "yyyy/MM/dd HH:mm:ss～". For a LastTime shorter than 14
                ' characters, Mid returns "" for pieces past the end, so those parts are simply
                ' empty.
                wlineMsg.Append(Mid(iFromTime, 1, 4))
                wlineMsg.Append("/")
                wlineMsg.Append(Mid(iFromTime, 5, 2))
                wlineMsg.Append("/")
                wlineMsg.Append(Mid(iFromTime, 7, 2))
                wlineMsg.Append(" ")
                wlineMsg.Append(Mid(iFromTime, 9, 2))
                wlineMsg.Append(":")
                wlineMsg.Append(Mid(iFromTime, 11, 2))
                wlineMsg.Append(":")
                wlineMsg.Append(Mid(iFromTime, 13, 2))
                wlineMsg.Append("～")
                LblMsg.Text = wlineMsg.ToString()

                ' Same one-year option rule as in GetJraVanDataYSCH.
                If iFromTime <= DateTimeCom.GetDateAddFormat( _
                     DateInterval.Year, -1, Now, "yyyyMMdd999999") Then
                    ' Each kind compares its own LastTime with the cutoff. Within one run, RACE
                    ' may use option 4 while YSCH or DIFN uses option 1.
                    iOption = 4
                End If

                ' Same mutex, return-code and polling rules as in GetJraVanDataYSCH.
                Using mutex As New System.Threading.Mutex(False, "JV-LINK")

                    Try

                        ' Each fetch creates its own Mutex object, but the shared name makes them
                        ' all the same system mutex. Every fetch releases it before its read loop.
                        mutex.WaitOne()
                        rtn = _AxJVLink.JVOpen(iDataSpec, iFromTime, iOption, downloadCount, totalDataSize, OrgFName)

                        If rtn = 0 Then
                        ElseIf rtn = -1 Then
                            Exit Sub
                        ElseIf rtn = -2 Then
                            Exit Sub
                        ElseIf rtn = -504 Then
                            ' After this, DIFN and the later kinds skip their whole bodies, while
                            ' the UmaRace updates at the end of GetJraVanData still run.
                            _ServerMaintenanceFlg = 1
                            Exit Sub
                        Else
                            MessageBox.Show(JraVan.GetJVOpenError(rtn), APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            ' And is the non-short-circuit operator, so both comparisons are
                            ' evaluated. For two Integer comparisons, this gives the same result
                            ' as AndAlso.
                            If -303 <= rtn And rtn <= -301 Then
                                Call WebCom.WebNavigate1(JRA_VAN_KEY_SETUP_URL)
                                End
                            Else
                                Exit Sub
                            End If
                        End If

                        If rtn <> 0 Then
                            Call SetDspMsg(iDataSpec, JraVan.GetJVOpenError(rtn), "", "", "")
                            Exit Sub
                        End If

                        If 0 <> totalDataSize Then
                            ProgressBar1.Visible = True
                            ProgressBar1.Minimum = 0
                            ProgressBar1.Maximum = totalDataSize
                        End If

                        ' Same polling loop as in the YSCH fetch. The bar's Maximum was set above
                        ' to this method's own totalDataSize.
                        Do While (curDataIndex < totalDataSize) AndAlso (0 <> totalDataSize)

                            curDataIndex = _AxJVLink.JVStatus()

                            If curDataIndex = -502 Then
                                Call SetDspMsg(iDataSpec, "JVStatus Error:ダウンロード失敗", "", "", "")
                                Exit Sub
                            ElseIf curDataIndex = -203 Then
                                Call SetDspMsg(iDataSpec, "JVStatus Error:JVOpenが行なわれていない", "", "", "")
                                Exit Sub
                            ElseIf curDataIndex = -201 Then
                                Call SetDspMsg(iDataSpec, "JVStatus Error:JVinitが行なわれていない", "", "", "")
                                Exit Sub
                            End If


                            If Not (curDataIndex < 0) Then
                                'readDataがtotalDataSizeを超えないようにするため、curDataIndexがtotalDataSizeを超えていた場合には更新しないようにする
                                If Not (curDataIndex > totalDataSize) Then
                                    ProgressBar1.Value = curDataIndex
                                    ProgressBar1.Refresh()
                                End If
                            End If


                            Call SetDspMsg(iDataSpec, "ファイルダウンロード中です", "", "", "")
                            System.Threading.Thread.Sleep(1000)

                        Loop

                    Catch ex As Exception
                        Throw
                    Finally
                        mutex.ReleaseMutex()
                    End Try

                End Using

                ' Hidden after the mutex is released. Records are then read without any bar
                ' update.
                ProgressBar1.Visible = False

                'バッファの確保
                Dim buff As Byte() = New Byte(0) {}
                'バッファサイズ
                Dim buffSize As Integer = 200000
                'ダウンロードするデータ数だけレコードを読み込む
                Dim fName As String = ""

                Dim recType As String
                Dim raceNo As String
                Dim wtopStr As String
                Dim kaisaiYmd As String
                Dim umaban As String

                Dim intJVGets As Integer = 0
                ' One record per pass. The loop ends normally only on 0, and it leaves the method
                ' on any code below -1.
                Do
                    ReDim buff(0)
                    intJVGets = _AxJVLink.JVGets(buff, buffSize, fName)
                    If intJVGets > 0 Then
                        ' The two-character type selects one branch below. Most branches either
                        ' store the record, or show SKIP and call JVSkip.
                        recType = TypeChangeCom.byte2str(buff, 1, 2)
                        Call SetDspFileName(fName)
                        If recType = "RA" Then
                            ' RA layout used for the labels: an eight-character date at 12, a
                            ' two-character venue code at 20 and a two-character race number at
                            ' 26.
                            kaisaiYmd = TypeChangeCom.byte2str(buff, 12, 8)
                            wtopStr = TypeChangeCom.byte2str(buff, 20, 2)
                            raceNo = TypeChangeCom.byte2str(buff, 26, 2)

                            wComp.Clear()
                            wComp.Append(iDataSpec)
                            wComp.Append(":")
                            wComp.Append(recType)
                            wRcDate.Clear()
                            wRcDate.Append("開催日:")
                            wRcDate.Append(Mid(kaisaiYmd, 1, 4))
                            wRcDate.Append("/")
                            wRcDate.Append(Mid(kaisaiYmd, 5, 2))
                            wRcDate.Append("/")
                            wRcDate.Append(Mid(kaisaiYmd, 7, 2))
                            wSsR.Clear()
                            wSsR.Append(wtopStr)
                            wSsR.Append(":")
                            wSsR.Append(KeibaInfo.GetKaijyoName(wtopStr))
                            wNum.Clear()
                            wNum.Append(raceNo)
                            ' wNum shows the race number followed by "R", so "11" becomes "11R".
                            wNum.Append("R")
                            ' Venue codes "01" to "10" are always stored; any other code is stored
                            ' only when KAIGAI_CHIHO_TorikomiFlg is 1. The comparison works on
                            ' two-character strings, so "05" is inside and "30" is outside. The
                            ' second half already requires the code to be outside the range, so it
                            ' reduces to the flag alone.
                            If ("01" <= wtopStr AndAlso wtopStr <= "10") OrElse _
                               (JraVanSetInfo.KAIGAI_CHIHO_TorikomiFlg = 1 AndAlso ("01" > wtopStr OrElse wtopStr > "10")) Then
                                Call SetDspMsg(wComp.ToString(), wRcDate.ToString(), wSsR.ToString(), wNum.ToString(), "")
                                ' The raw buffer is passed on, and EntryRace picks out its own
                                ' fields.
                                Call DBAccessRace.EntryRace(buff)
                            Else
                                ' Out-of-range venues are only shown as SKIP. JVSkip is not called
                                ' here, so the next JVGets returns the next record.
                                Call SetDspMsg(wComp.ToString(), wRcDate.ToString(), wSsR.ToString(), wNum.ToString(), "SKIP")
                            End If

                        ElseIf recType = "SE" Then
                            kaisaiYmd = TypeChangeCom.byte2str(buff, 12, 8)
                            wtopStr = TypeChangeCom.byte2str(buff, 20, 2)
                            raceNo = TypeChangeCom.byte2str(buff, 26, 2)
                            umaban = TypeChangeCom.byte2str(buff, 29, 2)

                            wComp.Clear()
                            wComp.Append(iDataSpec)
                            wComp.Append(":")
                            wComp.Append(recType)
                            wRcDate.Clear()
                            wRcDate.Append("開催日:")
                            wRcDate.Append(Mid(kaisaiYmd, 1, 4))
                            wRcDate.Append("/")
                            wRcDate.Append(Mid(kaisaiYmd, 5, 2))
                            wRcDate.Append("/")
                            wRcDate.Append(Mid(kaisaiYmd, 7, 2))
                            wSsR.Clear()
                            wSsR.Append(wtopStr)
                            wSsR.Append(":")
                            wSsR.Append(KeibaInfo.GetKaijyoName(wtopStr))
                            wNum.Clear()
                            wNum.Append(raceNo)
                            wNum.Append("R")
                            wKbn.Clear()
                            wKbn.Append(umaban)
                            wKbn.Append(":")
                            ' The 36 characters at 41 are appended after the code for display
                            ' only.
                            wKbn.Append(TypeChangeCom.byte2str(buff, 41, 36))
                            ' Same venue rule as in the RA branch, applied before the "00" test,
                            ' so an out-of-range SE row shows SKIP even when its code is "00".
                            If ("01" <= wtopStr AndAlso wtopStr <= "10") OrElse _
                               (JraVanSetInfo.KAIGAI_CHIHO_TorikomiFlg = 1 AndAlso ("01" > wtopStr OrElse wtopStr > "10")) Then

                                ' Rows whose two characters at 29 are "00" are neither shown nor
                                ' stored. This is checked only after the venue rule lets the row
                                ' through.
                                If umaban <> "00" Then
                                    Call SetDspMsg(wComp.ToString(), wRcDate.ToString(), wSsR.ToString(), wNum.ToString(), wKbn.ToString())
                                    Call DBAccessUmaRace.EntryUmaRace(buff)
                                End If
                            Else
                                Call SetDspMsg(wComp.ToString(), wRcDate.ToString(), wSsR.ToString(), wNum.ToString(), wKbn.ToString() & "SKIP")
                            End If

                        ElseIf recType = "HR" Then
                            ' HR records need HR_TorikomiFlg. When it is off they go to JVSkip
                            ' like any unwanted type.
                            If JraVanSetInfo.HR_TorikomiFlg = 1 Then
                                ' HR uses the same date, venue and race-number positions as RA,
                                ' but no venue rule applies. Every HR record is stored while
                                ' HR_TorikomiFlg is 1.
                                kaisaiYmd = TypeChangeCom.byte2str(buff, 12, 8)
                                wtopStr = TypeChangeCom.byte2str(buff, 20, 2)
                                raceNo = TypeChangeCom.byte2str(buff, 26, 2)

                                wComp.Clear()
                                wComp.Append(iDataSpec)
                                wComp.Append(":")
                                wComp.Append(recType)
                                wRcDate.Clear()
                                wRcDate.Append("開催日:")
                                wRcDate.Append(Mid(kaisaiYmd, 1, 4))
                                wRcDate.Append("/")
                                wRcDate.Append(Mid(kaisaiYmd, 5, 2))
                                wRcDate.Append("/")
                                wRcDate.Append(Mid(kaisaiYmd, 7, 2))
                                wSsR.Clear()
                                wSsR.Append(wtopStr)
                                wSsR.Append(":")
                                wSsR.Append(KeibaInfo.GetKaijyoName(wtopStr))
                                wNum.Clear()
                                wNum.Append(raceNo)
                                wNum.Append("R")
                                Call SetDspMsg(wComp.ToString(), wRcDate.ToString(), wSsR.ToString(), wNum.ToString(), "")
                                Call DBAccessHarai.EntryHarai(buff)
                            Else
                                ' A skipped HR record shows only iDataSpec and SKIP, not its date
                                ' or venue, because those fields are read only in the enabled
                                ' branch.
                                Call SetDspMsg(iDataSpec, "SKIP", "", "", "")
                                _AxJVLink.JVSkip()
                            End If
                        ElseIf recType = "H1" Then
                            If JraVanSetInfo.HYOSU_TorikomiFlg = 1 AndAlso JraVanSetInfo.H1_TorikomiFlg = 1 Then

                            Else
                                Call SetDspMsg(iDataSpec, "SKIP", "", "", "")
                                _AxJVLink.JVSkip()
                            End If
                        ElseIf recType = "H6" Then
                            If JraVanSetInfo.HYOSU_TorikomiFlg = 1 AndAlso JraVanSetInfo.H6_TorikomiFlg = 1 Then
                            Else
                                Call SetDspMsg(iDataSpec, "SKIP", "", "", "")
                                _AxJVLink.JVSkip()
                            End If

                        ElseIf recType = "O1" Then
                            ' Each odds type needs both the general ODDS_TorikomiFlg and its own
                            ' O1 to O6 flag. The same field layout as RA is used for the label.
                            If JraVanSetInfo.ODDS_TorikomiFlg = 1 AndAlso JraVanSetInfo.O1_TorikomiFlg = 1 Then
                                ' Same label fields as RA. No venue rule applies to odds records,
                                ' so every O1 record is stored while both flags are 1.
                                kaisaiYmd = TypeChangeCom.byte2str(buff, 12, 8)
                                wtopStr = TypeChangeCom.byte2str(buff, 20, 2)
                                raceNo = TypeChangeCom.byte2str(buff, 26, 2)

                                wComp.Clear()
                                wComp.Append(iDataSpec)
                                wComp.Append(":")
                                wComp.Append(recType)
                                wRcDate.Clear()
                                wRcDate.Append("開催日:")
                                wRcDate.Append(Mid(kaisaiYmd, 1, 4))
                                wRcDate.Append("/")
                                wRcDate.Append(Mid(kaisaiYmd, 5, 2))
                                wRcDate.Append("/")
                                wRcDate.Append(Mid(kaisaiYmd, 7, 2))
                                wSsR.Clear()
                                wSsR.Append(wtopStr)
                                wSsR.Append(":")
                                wSsR.Append(KeibaInfo.GetKaijyoName(wtopStr))
                                wNum.Clear()
                                wNum.Append(raceNo)
                                wNum.Append("R")
                                Call SetDspMsg(wComp.ToString(), wRcDate.ToString(), wSsR.ToString(), wNum.ToString(), "")
                                ' O1 records go to the TFWAKUJK accessor.
                                Call DBAccessOddsTFWAKUJK.EntryOddsTFWAKUJK(buff)
                            Else
                                Call SetDspMsg(iDataSpec, "SKIP", "", "", "")
                                _AxJVLink.JVSkip()
                            End If

                        ElseIf recType = "O2" Then
                            If JraVanSetInfo.ODDS_TorikomiFlg = 1 AndAlso JraVanSetInfo.O2_TorikomiFlg = 1 Then
                                kaisaiYmd = TypeChangeCom.byte2str(buff, 12, 8)
                                wtopStr = TypeChangeCom.byte2str(buff, 20, 2)
                                raceNo = TypeChangeCom.byte2str(buff, 26, 2)

                                wComp.Clear()
                                wComp.Append(iDataSpec)
                                wComp.Append(":")
                                wComp.Append(recType)
                                wRcDate.Clear()
                                wRcDate.Append("開催日:")
                                wRcDate.Append(Mid(kaisaiYmd, 1, 4))
                                wRcDate.Append("/")
                                wRcDate.Append(Mid(kaisaiYmd, 5, 2))
                                wRcDate.Append("/")
                                wRcDate.Append(Mid(kaisaiYmd, 7, 2))
                                wSsR.Clear()
                                wSsR.Append(wtopStr)
                                wSsR.Append(":")
                                wSsR.Append(KeibaInfo.GetKaijyoName(wtopStr))
                                wNum.Clear()
                                wNum.Append(raceNo)
                                wNum.Append("R")
                                Call SetDspMsg(wComp.ToString(), wRcDate.ToString(), wSsR.ToString(), wNum.ToString(), "")
                                ' O2 records go to DBAccessOdds2RFJK. Apart from the flag and the
                                ' accessor, this branch repeats the O1 branch.
                                Call DBAccessOdds2RFJK.EntryOdds2RFJK(buff)
                            Else
                                Call SetDspMsg(iDataSpec, "SKIP", "", "", "")
                                _AxJVLink.JVSkip()
                            End If

                        ElseIf recType = "O3" Then
                            If JraVanSetInfo.ODDS_TorikomiFlg = 1 AndAlso JraVanSetInfo.O3_TorikomiFlg = 1 Then
                                kaisaiYmd = TypeChangeCom.byte2str(buff, 12, 8)
                                wtopStr = TypeChangeCom.byte2str(buff, 20, 2)
                                raceNo = TypeChangeCom.byte2str(buff, 26, 2)

                                wComp.Clear()
                                wComp.Append(iDataSpec)
                                wComp.Append(":")
                                wComp.Append(recType)
                                wRcDate.Clear()
                                wRcDate.Append("開催日:")
                                wRcDate.Append(Mid(kaisaiYmd, 1, 4))
                                wRcDate.Append("/")
                                wRcDate.Append(Mid(kaisaiYmd, 5, 2))
                                wRcDate.Append("/")
                                wRcDate.Append(Mid(kaisaiYmd, 7, 2))
                                wSsR.Clear()
                                wSsR.Append(wtopStr)
                                wSsR.Append(":")
                                wSsR.Append(KeibaInfo.GetKaijyoName(wtopStr))
                                wNum.Clear()
                                wNum.Append(raceNo)
                                wNum.Append("R")
                                Call SetDspMsg(wComp.ToString(), wRcDate.ToString(), wSsR.ToString(), wNum.ToString(), "")
                                ' O3 records go to the wide accessor under O3_TorikomiFlg.
                                Call DBAccessOddsWide.EntryOddsWideJK(buff)
                            Else
                                Call SetDspMsg(iDataSpec, "SKIP", "", "", "")
                                _AxJVLink.JVSkip()
                            End If

                        ElseIf recType = "O4" Then
                            If JraVanSetInfo.ODDS_TorikomiFlg = 1 AndAlso JraVanSetInfo.O4_TorikomiFlg = 1 Then
                                kaisaiYmd = TypeChangeCom.byte2str(buff, 12, 8)
                                wtopStr = TypeChangeCom.byte2str(buff, 20, 2)
                                raceNo = TypeChangeCom.byte2str(buff, 26, 2)

                                wComp.Clear()
                                wComp.Append(iDataSpec)
                                wComp.Append(":")
                                wComp.Append(recType)
                                wRcDate.Clear()
                                wRcDate.Append("開催日:")
                                wRcDate.Append(Mid(kaisaiYmd, 1, 4))
                                wRcDate.Append("/")
                                wRcDate.Append(Mid(kaisaiYmd, 5, 2))
                                wRcDate.Append("/")
                                wRcDate.Append(Mid(kaisaiYmd, 7, 2))
                                wSsR.Clear()
                                wSsR.Append(wtopStr)
                                wSsR.Append(":")
                                wSsR.Append(KeibaInfo.GetKaijyoName(wtopStr))
                                wNum.Clear()
                                wNum.Append(raceNo)
                                wNum.Append("R")
                                Call SetDspMsg(wComp.ToString(), wRcDate.ToString(), wSsR.ToString(), wNum.ToString(), "")
                                ' O4 records go to EntryOdds2RTJK.
                                Call DBAccessOdds2RT.EntryOdds2RTJK(buff)
                            Else
                                Call SetDspMsg(iDataSpec, "SKIP", "", "", "")
                                _AxJVLink.JVSkip()
                            End If

                        ElseIf recType = "O5" Then
                            If JraVanSetInfo.ODDS_TorikomiFlg = 1 AndAlso JraVanSetInfo.O5_TorikomiFlg = 1 Then
                                kaisaiYmd = TypeChangeCom.byte2str(buff, 12, 8)
                                wtopStr = TypeChangeCom.byte2str(buff, 20, 2)
                                raceNo = TypeChangeCom.byte2str(buff, 26, 2)

                                wComp.Clear()
                                wComp.Append(iDataSpec)
                                wComp.Append(":")
                                wComp.Append(recType)
                                wRcDate.Clear()
                                wRcDate.Append("開催日:")
                                wRcDate.Append(Mid(kaisaiYmd, 1, 4))
                                wRcDate.Append("/")
                                wRcDate.Append(Mid(kaisaiYmd, 5, 2))
                                wRcDate.Append("/")
                                wRcDate.Append(Mid(kaisaiYmd, 7, 2))
                                wSsR.Clear()
                                wSsR.Append(wtopStr)
                                wSsR.Append(":")
                                wSsR.Append(KeibaInfo.GetKaijyoName(wtopStr))
                                wNum.Clear()
                                wNum.Append(raceNo)
                                wNum.Append("R")
                                Call SetDspMsg(wComp.ToString(), wRcDate.ToString(), wSsR.ToString(), wNum.ToString(), "")
                                ' O5 records go to EntryOdds3RFJK.
                                Call DBAccessOdds3RF.EntryOdds3RFJK(buff)
                            Else
                                Call SetDspMsg(iDataSpec, "SKIP", "", "", "")
                                _AxJVLink.JVSkip()
                            End If

                        ElseIf recType = "O6" Then
                            If JraVanSetInfo.ODDS_TorikomiFlg = 1 AndAlso JraVanSetInfo.O6_TorikomiFlg = 1 Then
                                kaisaiYmd = TypeChangeCom.byte2str(buff, 12, 8)
                                wtopStr = TypeChangeCom.byte2str(buff, 20, 2)
                                raceNo = TypeChangeCom.byte2str(buff, 26, 2)

                                wComp.Clear()
                                wComp.Append(iDataSpec)
                                wComp.Append(":")
                                wComp.Append(recType)
                                wRcDate.Clear()
                                wRcDate.Append("開催日:")
                                wRcDate.Append(Mid(kaisaiYmd, 1, 4))
                                wRcDate.Append("/")
                                wRcDate.Append(Mid(kaisaiYmd, 5, 2))
                                wRcDate.Append("/")
                                wRcDate.Append(Mid(kaisaiYmd, 7, 2))
                                wSsR.Clear()
                                wSsR.Append(wtopStr)
                                wSsR.Append(":")
                                wSsR.Append(KeibaInfo.GetKaijyoName(wtopStr))
                                wNum.Clear()
                                wNum.Append(raceNo)
                                wNum.Append("R")
                                Call SetDspMsg(wComp.ToString(), wRcDate.ToString(), wSsR.ToString(), wNum.ToString(), "")
                                ' O6 records go to EntryOdds3RTJK.
                                Call DBAccessOdds3RT.EntryOdds3RTJK(buff)
                            Else
                                Call SetDspMsg(iDataSpec, "SKIP", "", "", "")
                                _AxJVLink.JVSkip()
                            End If
                        ElseIf recType = "WF" Then
                            If JraVanSetInfo.RACE_WF_TorikomiFlg = 1 Then

                            Else
                                Call SetDspMsg(iDataSpec, "SKIP", "", "", "")
                                _AxJVLink.JVSkip()
                            End If
                        ElseIf recType = "JG" Then
                            If JraVanSetInfo.RACE_JG_TorikomiFlg = 1 Then

                            Else
                                Call SetDspMsg(iDataSpec, "SKIP", "", "", "")
                                _AxJVLink.JVSkip()
                            End If
                        Else
                            ' Any record type not named above goes to JVSkip.
                            Call SetDspMsg(iDataSpec, "SKIP", "", "", "")
                            _AxJVLink.JVSkip()
                        End If

                    ElseIf intJVGets = -1 Then
                    ElseIf intJVGets = 0 Then
                        ' A 0 result is the only way to reach the JVDATA_ADMIN write below.
                        Exit Do
                    ElseIf intJVGets < -1 Then
                        Call SetDspMsg(iDataSpec, JraVan.GetJVReadError(intJVGets), "", "", "")
                        ' This leaves before the admin write. RA, SE, HR and odds rows already
                        ' stored stay in their tables, while LastTime stays old, so the next run
                        ' reads them again from the same point and passes them to the Entry
                        ' methods a second time.
                        Exit Sub
                    End If
                Loop

                'コントロールデータに登録
                wDeleSQL.Clear()
                wDeleSQL.Append("SELECT * FROM JVDATA_ADMIN WHERE DataSpec = @DataSpec")

                Using con As SQLiteConnection = DBManager.GetConnectDB()
                    Using da As New SQLiteDataAdapter(wDeleSQL.ToString, con)
                        da.SelectCommand.Parameters.AddWithValue("@DataSpec", iDataSpec)
                        Using dataTable As New DataTable
                            da.Fill(dataTable)
                            If dataTable.Rows.Count = 1 Then
                                da.UpdateCommand = DBManager.GetSqlUpdateCmd(con, DBManager.TABLE_JVDATA_ADMIN, DBManager.COL_JVDATA_ADMIN)
                            Else
                                da.InsertCommand = DBManager.GetSqlInsertCmd(con, DBManager.TABLE_JVDATA_ADMIN, DBManager.COL_JVDATA_ADMIN)
                                dataTable.Rows.Add()
                                dataTable.Rows(0).Item("DataSpec") = iDataSpec
                            End If
                            ' OrgFName from this method's own JVOpen becomes RACE's next
                            ' from-time, independent of the other kinds' values.
                            dataTable.Rows(0).Item("LastTime") = OrgFName
                            da.Update(dataTable)
                        End Using
                    End Using
                End Using

            End If

        Catch ex As Exception
            Call ExceptionProcess(ex)
        Finally
            Call SetDspMsg("", "", "", "", "")
            Call SetDspFileName("")
            ' Called on every exit, including the _ServerMaintenanceFlg skip, as in the YSCH
            ' fetch.
            _AxJVLink.JVClose()
        End Try

    End Sub
    ''' <summary>
    ''' Fetches the DIFN kind. UM and KS records are stored under their own flags. RA and SE records
    ''' here are stored only when KAIGAI_CHIHO_TorikomiFlg is 1, with no venue range check, unlike
    ''' GetJraVanDataRACE.
    ''' </summary>
    Private Sub GetJraVanDataDIFN()

        Dim iDataSpec As String
        Dim iFromTime As String
        Dim wlineMsg As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim iOption As Integer = 1
        Dim curDataIndex As Integer
        Dim totalDataSize As Integer
        Dim downloadCount As Integer
        Dim rtn As Integer
        Dim OrgFName As String = ""
        Dim wRcDate As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wComp As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wSsR As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wNum As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wKbn As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wDeleSQL As New System.Text.StringBuilder("")

        Try

            If _ServerMaintenanceFlg = 0 Then

                Call ButtonState(False)

                iDataSpec = JraVanSetInfo._DataSpecDIFN
                ' Sent as stored, with no rewind, as in the RACE fetch.
                iFromTime = JraVanSetInfo._LastTimeDIFN

                iOption = 1

                OrgFName = ""

                wlineMsg.Clear()
                wlineMsg.Append(Mid(iFromTime, 1, 4))
                wlineMsg.Append("/")
                wlineMsg.Append(Mid(iFromTime, 5, 2))
                wlineMsg.Append("/")
                wlineMsg.Append(Mid(iFromTime, 7, 2))
                wlineMsg.Append(" ")
                wlineMsg.Append(Mid(iFromTime, 9, 2))
                wlineMsg.Append(":")
                wlineMsg.Append(Mid(iFromTime, 11, 2))
                wlineMsg.Append(":")
                wlineMsg.Append(Mid(iFromTime, 13, 2))
                wlineMsg.Append("～")
                LblMsg.Text = wlineMsg.ToString()

                If iFromTime <= DateTimeCom.GetDateAddFormat( _
                     DateInterval.Year, -1, Now, "yyyyMMdd999999") Then
                    iOption = 4
                End If

                Using mutex As New System.Threading.Mutex(False, "JV-LINK")

                    Try

                        mutex.WaitOne()
                        ' Result codes are handled exactly as in the RACE fetch, so a -504 here
                        ' also disables BLDN and every later kind.
                        rtn = _AxJVLink.JVOpen(iDataSpec, iFromTime, iOption, downloadCount, totalDataSize, OrgFName)

                        If rtn = 0 Then
                        ElseIf rtn = -1 Then
                            Exit Sub
                        ElseIf rtn = -2 Then
                            Exit Sub
                        ElseIf rtn = -504 Then
                            _ServerMaintenanceFlg = 1
                            Exit Sub
                        Else
                            MessageBox.Show(JraVan.GetJVOpenError(rtn), APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            If -303 <= rtn And rtn <= -301 Then
                                Call WebCom.WebNavigate1(JRA_VAN_KEY_SETUP_URL)
                                End
                            Else
                                Exit Sub
                            End If
                        End If

                        If rtn <> 0 Then
                            Call SetDspMsg(iDataSpec, JraVan.GetJVOpenError(rtn), "", "", "")
                            Exit Sub
                        End If

                        If 0 <> totalDataSize Then
                            ProgressBar1.Visible = True
                            ProgressBar1.Minimum = 0
                            ProgressBar1.Maximum = totalDataSize
                        End If

                        ' Keeps polling while the count stays below totalDataSize and no error
                        ' code appears. Nothing but those three codes or reaching the size ends
                        ' it.
                        Do While (curDataIndex < totalDataSize) AndAlso (0 <> totalDataSize)

                            curDataIndex = _AxJVLink.JVStatus()

                            If curDataIndex = -502 Then
                                Call SetDspMsg(iDataSpec, "JVStatus Error:ダウンロード失敗", "", "", "")
                                Exit Sub
                            ElseIf curDataIndex = -203 Then
                                Call SetDspMsg(iDataSpec, "JVStatus Error:JVOpenが行なわれていない", "", "", "")
                                Exit Sub
                            ElseIf curDataIndex = -201 Then
                                Call SetDspMsg(iDataSpec, "JVStatus Error:JVinitが行なわれていない", "", "", "")
                                Exit Sub
                            End If

                            If Not (curDataIndex < 0) Then
                                'readDataがtotalDataSizeを超えないようにするため、curDataIndexがtotalDataSizeを超えていた場合には更新しないようにする
                                If Not (curDataIndex > totalDataSize) Then
                                    ProgressBar1.Value = curDataIndex
                                    ProgressBar1.Refresh()
                                End If
                            End If


                            Call SetDspMsg(iDataSpec, "ファイルダウンロード中です", "", "", "")
                            System.Threading.Thread.Sleep(1000)

                        Loop

                    Catch ex As Exception
                        Throw
                    Finally
                        mutex.ReleaseMutex()
                    End Try

                End Using

                ' Hidden once downloading has finished; reading then shows progress only through
                ' the labels.
                ProgressBar1.Visible = False

                'バッファの確保
                Dim buff As Byte() = New Byte(0) {}
                'バッファサイズ
                Dim buffSize As Integer = 200000
                'ダウンロードするデータ数だけレコードを読み込む
                Dim fName As String = ""

                Dim recType As String
                Dim raceNo As String
                Dim wtopStr As String
                Dim wOthercd As String
                Dim siStr As String
                Dim yyyamdd As String
                Dim HeiyouKubun As String

                Dim intJVGets As Integer = 0
                Do
                    ReDim buff(0)
                    intJVGets = _AxJVLink.JVGets(buff, buffSize, fName)
                    If intJVGets > 0 Then
                        recType = TypeChangeCom.byte2str(buff, 1, 2)
                        Call SetDspFileName(fName)
                        ' UM and KS have storing branches. Each DIFN record type is tested against
                        ' its own DIFN flag.
                        If recType = "UM" Then
                            If JraVanSetInfo.DIFN_UM_TorikomiFlg = 1 Then
                                ' The ten characters at 12 are shown as the registration number,
                                ' and the 36 at 47 as the third label line.
                                yyyamdd = TypeChangeCom.byte2str(buff, 12, 10)
                                siStr = TypeChangeCom.byte2str(buff, 47, 36)
                                wComp.Clear()
                                wComp.Append(iDataSpec)
                                wComp.Append(":")
                                wComp.Append(recType)
                                wRcDate.Clear()
                                wRcDate.Append("血統登録番号:")
                                wRcDate.Append(yyyamdd)
                                Call SetDspMsg(wComp.ToString(), wRcDate.ToString(), siStr, _
                                               "", "")
                                ' The raw buffer goes to EntryUma, which picks out its own fields.
                                Call DBAccessUma.EntryUma(buff)
                            Else
                                Call SetDspMsg(iDataSpec, "SKIP", "", "", "")
                                _AxJVLink.JVSkip()
                            End If
                        ElseIf recType = "KS" Then
                            If JraVanSetInfo.DIFN_KS_TorikomiFlg = 1 Then
                                yyyamdd = TypeChangeCom.byte2str(buff, 12, 5)
                                ' The KS name is trimmed for display; the UM name at 47 is shown
                                ' untrimmed.
                                wOthercd = TypeChangeCom.byte2str(buff, 42, 34).Trim
                                wComp.Clear()
                                wComp.Append(iDataSpec)
                                wComp.Append(":")
                                wComp.Append(recType)
                                wRcDate.Clear()
                                wRcDate.Append("騎手コード:")
                                wRcDate.Append(yyyamdd)
                                Call SetDspMsg(wComp.ToString(), wRcDate.ToString(), wOthercd, _
                                               "", "")
                                ' KS records go to EntryKishu with the raw buffer.
                                Call DBAccessKishu.EntryKishu(buff)
                            Else
                                Call SetDspMsg(iDataSpec, "SKIP", "", "", "")
                                _AxJVLink.JVSkip()
                            End If
                        ElseIf recType = "CH" Then
                            If JraVanSetInfo.DIFN_CH_TorikomiFlg = 1 Then

                            Else
                                Call SetDspMsg(iDataSpec, "SKIP", "", "", "")
                                _AxJVLink.JVSkip()
                            End If
                        ElseIf recType = "BR" Then
                            If JraVanSetInfo.DIFN_BR_TorikomiFlg = 1 Then

                            Else
                                Call SetDspMsg(iDataSpec, "SKIP", "", "", "")
                                _AxJVLink.JVSkip()
                            End If
                        ElseIf recType = "BN" Then
                            If JraVanSetInfo.DIFN_BN_TorikomiFlg = 1 Then

                            Else
                                Call SetDspMsg(iDataSpec, "SKIP", "", "", "")
                                _AxJVLink.JVSkip()
                            End If
                        ElseIf recType = "RC" Then
                            If JraVanSetInfo.DIFN_RC_TorikomiFlg = 1 Then

                            Else
                                Call SetDspMsg(iDataSpec, "SKIP", "", "", "")
                                _AxJVLink.JVSkip()
                            End If

                        ElseIf recType = "RA" Then
                            ' RA records go to the same EntryRace as in GetJraVanDataRACE, but
                            ' only under KAIGAI_CHIHO_TorikomiFlg.
                            If JraVanSetInfo.KAIGAI_CHIHO_TorikomiFlg = 1 Then
                                ' Same positions as RA in the RACE fetch, held here in the
                                ' variable yyyamdd.
                                yyyamdd = TypeChangeCom.byte2str(buff, 12, 8)
                                wtopStr = TypeChangeCom.byte2str(buff, 20, 2)
                                raceNo = TypeChangeCom.byte2str(buff, 26, 2)

                                wComp.Clear()
                                wComp.Append(iDataSpec)
                                wComp.Append(":")
                                wComp.Append(recType)
                                wRcDate.Clear()
                                wRcDate.Append("開催日:")
                                wRcDate.Append(Mid(yyyamdd, 1, 4))
                                wRcDate.Append("/")
                                wRcDate.Append(Mid(yyyamdd, 5, 2))
                                wRcDate.Append("/")
                                wRcDate.Append(Mid(yyyamdd, 7, 2))
                                wSsR.Clear()
                                wSsR.Append(wtopStr)
                                wSsR.Append(":")
                                wSsR.Append(KeibaInfo.GetKaijyoName(wtopStr))
                                wNum.Clear()
                                wNum.Append(raceNo)
                                wNum.Append("R")
                                Call SetDspMsg(wComp.ToString(), wRcDate.ToString(), wSsR.ToString(), wNum.ToString(), "")
                                ' There is no venue range check. With the flag on, every RA record
                                ' in DIFN is stored whatever its code at 20.
                                Call DBAccessRace.EntryRace(buff)
                            Else
                                Call SetDspMsg(iDataSpec, "SKIP", "", "", "")
                                _AxJVLink.JVSkip()
                            End If
                        ElseIf recType = "SE" Then
                            If JraVanSetInfo.KAIGAI_CHIHO_TorikomiFlg = 1 Then
                                yyyamdd = TypeChangeCom.byte2str(buff, 12, 8)
                                wtopStr = TypeChangeCom.byte2str(buff, 20, 2)
                                raceNo = TypeChangeCom.byte2str(buff, 26, 2)
                                ' Holds the same two characters at 29 that the RACE fetch reads
                                ' into umaban.
                                HeiyouKubun = TypeChangeCom.byte2str(buff, 29, 2)

                                ' Same "00" rule as the SE branch in GetJraVanDataRACE: such rows
                                ' are neither shown nor stored.
                                If HeiyouKubun <> "00" Then
                                    wComp.Clear()
                                    wComp.Append(iDataSpec)
                                    wComp.Append(":")
                                    wComp.Append(recType)
                                    wRcDate.Clear()
                                    wRcDate.Append("開催日:")
                                    wRcDate.Append(Mid(yyyamdd, 1, 4))
                                    wRcDate.Append("/")
                                    wRcDate.Append(Mid(yyyamdd, 5, 2))
                                    wRcDate.Append("/")
                                    wRcDate.Append(Mid(yyyamdd, 7, 2))
                                    wSsR.Clear()
                                    wSsR.Append(wtopStr)
                                    wSsR.Append(":")
                                    wSsR.Append(KeibaInfo.GetKaijyoName(wtopStr))
                                    wNum.Clear()
                                    wNum.Append(raceNo)
                                    wNum.Append("R")
                                    wKbn.Clear()
                                    wKbn.Append(HeiyouKubun)
                                    wKbn.Append(":")
                                    wKbn.Append(TypeChangeCom.byte2str(buff, 41, 36))
                                    Call SetDspMsg(wComp.ToString(), wRcDate.ToString(), wSsR.ToString(), wNum.ToString(), wKbn.ToString())
                                    ' SE records that pass both checks go to EntryUmaRace, the
                                    ' same accessor used by the RACE fetch.
                                    Call DBAccessUmaRace.EntryUmaRace(buff)
                                End If
                            Else
                                Call SetDspMsg(iDataSpec, "SKIP", "", "", "")
                                _AxJVLink.JVSkip()
                            End If

                        Else
                            Call SetDspMsg(iDataSpec, "SKIP", "", "", "")
                            ' Any type not handled above is shown as SKIP and passed to JVSkip.
                            _AxJVLink.JVSkip()
                        End If

                    ElseIf intJVGets = -1 Then
                    ElseIf intJVGets = 0 Then
                        Exit Do
                    ElseIf intJVGets < -1 Then
                        Call SetDspMsg(iDataSpec, JraVan.GetJVReadError(intJVGets), "", "", "")
                        ' Leaves before the admin write, so DIFN's LastTime stays old and the next
                        ' run starts again from it.
                        Exit Sub
                    End If
                Loop

                'コントロールデータに登録
                wDeleSQL.Clear()
                wDeleSQL.Append("SELECT * FROM JVDATA_ADMIN WHERE DataSpec = @DataSpec")

                Using con As SQLiteConnection = DBManager.GetConnectDB()
                    Using da As New SQLiteDataAdapter(wDeleSQL.ToString, con)
                        da.SelectCommand.Parameters.AddWithValue("@DataSpec", iDataSpec)
                        Using dataTable As New DataTable
                            da.Fill(dataTable)
                            If dataTable.Rows.Count = 1 Then
                                da.UpdateCommand = DBManager.GetSqlUpdateCmd(con, DBManager.TABLE_JVDATA_ADMIN, DBManager.COL_JVDATA_ADMIN)
                            Else
                                da.InsertCommand = DBManager.GetSqlInsertCmd(con, DBManager.TABLE_JVDATA_ADMIN, DBManager.COL_JVDATA_ADMIN)
                                dataTable.Rows.Add()
                                dataTable.Rows(0).Item("DataSpec") = iDataSpec
                            End If
                            ' OrgFName from this method's JVOpen becomes DIFN's next from-time.
                            dataTable.Rows(0).Item("LastTime") = OrgFName
                            da.Update(dataTable)
                        End Using
                    End Using
                End Using

            End If

        Catch ex As Exception
            Call ExceptionProcess(ex)
        Finally
            Call SetDspMsg("", "", "", "", "")
            Call SetDspFileName("")
            _AxJVLink.JVClose()
        End Try

    End Sub
    ''' <summary>
    ''' Fetches the BLDN kind. Only HN records are stored, through DBAccessHanshoku. Everything else
    ''' goes to JVSkip.
    ''' </summary>
    Private Sub GetJraVanDataBLDN()

        Dim iDataSpec As String
        Dim iFromTime As String
        Dim wlineMsg As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim iOption As Integer = 1
        Dim curDataIndex As Integer
        Dim totalDataSize As Integer
        Dim downloadCount As Integer
        Dim rtn As Integer
        Dim OrgFName As String = ""
        Dim wRcDate As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wRcTime As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wComp As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wSsR As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wNum As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wDeleSQL As New System.Text.StringBuilder("")

        Try

            If _ServerMaintenanceFlg = 0 Then

                Call ButtonState(False)

                iDataSpec = JraVanSetInfo._DataSpecBLDN
                ' Used unchanged as JVOpen's from-time.
                iFromTime = JraVanSetInfo._LastTimeBLDN

                iOption = 1

                OrgFName = ""

                wlineMsg.Clear()
                wlineMsg.Append(Mid(iFromTime, 1, 4))
                wlineMsg.Append("/")
                wlineMsg.Append(Mid(iFromTime, 5, 2))
                wlineMsg.Append("/")
                wlineMsg.Append(Mid(iFromTime, 7, 2))
                wlineMsg.Append(" ")
                wlineMsg.Append(Mid(iFromTime, 9, 2))
                wlineMsg.Append(":")
                wlineMsg.Append(Mid(iFromTime, 11, 2))
                wlineMsg.Append(":")
                wlineMsg.Append(Mid(iFromTime, 13, 2))
                wlineMsg.Append("～")
                LblMsg.Text = wlineMsg.ToString()

                If iFromTime <= DateTimeCom.GetDateAddFormat( _
                     DateInterval.Year, -1, Now, "yyyyMMdd999999") Then
                    iOption = 4
                End If

                Using mutex As New System.Threading.Mutex(False, "JV-LINK")

                    Try

                        mutex.WaitOne()
                        ' Same call and result-code handling as the other fetches.
                        rtn = _AxJVLink.JVOpen(iDataSpec, iFromTime, iOption, downloadCount, totalDataSize, OrgFName)

                        If rtn = 0 Then
                        ElseIf rtn = -1 Then
                            Exit Sub
                        ElseIf rtn = -2 Then
                            Exit Sub
                        ElseIf rtn = -504 Then
                            _ServerMaintenanceFlg = 1
                            Exit Sub
                        Else
                            MessageBox.Show(JraVan.GetJVOpenError(rtn), APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            If -303 <= rtn And rtn <= -301 Then
                                Call WebCom.WebNavigate1(JRA_VAN_KEY_SETUP_URL)
                                End
                            Else
                                Exit Sub
                            End If
                        End If

                        If rtn <> 0 Then
                            Call SetDspMsg(iDataSpec, JraVan.GetJVOpenError(rtn), "", "", "")
                            Exit Sub
                        End If

                        If 0 <> totalDataSize Then
                            ProgressBar1.Visible = True
                            ProgressBar1.Minimum = 0
                            ProgressBar1.Maximum = totalDataSize
                        End If

                        Do While (curDataIndex < totalDataSize) AndAlso (0 <> totalDataSize)

                            curDataIndex = _AxJVLink.JVStatus()

                            If curDataIndex = -502 Then
                                Call SetDspMsg(iDataSpec, "JVStatus Error:ダウンロード失敗", "", "", "")
                                Exit Sub
                            ElseIf curDataIndex = -203 Then
                                Call SetDspMsg(iDataSpec, "JVStatus Error:JVOpenが行なわれていない", "", "", "")
                                Exit Sub
                            ElseIf curDataIndex = -201 Then
                                Call SetDspMsg(iDataSpec, "JVStatus Error:JVinitが行なわれていない", "", "", "")
                                Exit Sub
                            End If

                            If Not (curDataIndex < 0) Then
                                'readDataがtotalDataSizeを超えないようにするため、curDataIndexがtotalDataSizeを超えていた場合には更新しないようにする
                                If Not (curDataIndex > totalDataSize) Then
                                    ProgressBar1.Value = curDataIndex
                                    ProgressBar1.Refresh()
                                End If
                            End If


                            Call SetDspMsg(iDataSpec, "ファイルダウンロード中です", "", "", "")
                            System.Threading.Thread.Sleep(1000)

                        Loop

                    Catch ex As Exception
                        Throw
                    Finally
                        mutex.ReleaseMutex()
                    End Try

                End Using

                ' Hidden before reading; the read phase reports through the labels only.
                ProgressBar1.Visible = False

                'バッファの確保
                Dim buff As Byte() = New Byte(0) {}
                'バッファサイズ
                Dim buffSize As Integer = 200000
                'ダウンロードするデータ数だけレコードを読み込む
                Dim fName As String = ""

                Dim recType As String
                Dim kettoTourokuBanngou As String
                Dim bamei As String

                Dim intJVGets As Integer = 0
                Do
                    ReDim buff(0)
                    intJVGets = _AxJVLink.JVGets(buff, buffSize, fName)
                    If intJVGets > 0 Then
                        recType = TypeChangeCom.byte2str(buff, 1, 2)
                        Call SetDspFileName(fName)
                        ' The label shows the ten characters at 12 and the 36 at 41.
                        If recType = "HN" Then
                            kettoTourokuBanngou = TypeChangeCom.byte2str(buff, 12, 10)
                            bamei = TypeChangeCom.byte2str(buff, 41, 36)
                            wComp.Clear()
                            wComp.Append(iDataSpec)
                            wComp.Append(":")
                            wComp.Append(recType)
                            wRcDate.Clear()
                            wRcDate.Append("繁殖登録番号:")
                            wRcDate.Append(kettoTourokuBanngou)
                            wRcTime.Clear()
                            wRcTime.Append("馬名:")
                            wRcTime.Append(bamei)
                            Call SetDspMsg(wComp.ToString(), wRcDate.ToString(), wRcTime.ToString(), _
                                           "", "")
                            ' HN records go to EntryHanshoku with the raw buffer.
                            Call DBAccessHanshoku.EntryHanshoku(buff)
                        Else
                            ' Every non-HN type is skipped here, with no further flag check.
                            Call SetDspMsg(iDataSpec, "SKIP", "", "", "")
                            _AxJVLink.JVSkip()
                        End If

                    ElseIf intJVGets = -1 Then
                    ElseIf intJVGets = 0 Then
                        Exit Do
                    ElseIf intJVGets < -1 Then
                        Call SetDspMsg(iDataSpec, JraVan.GetJVReadError(intJVGets), "", "", "")
                        Exit Sub
                    End If
                Loop

                'コントロールデータに登録
                wDeleSQL.Clear()
                wDeleSQL.Append("SELECT * FROM JVDATA_ADMIN WHERE DataSpec = @DataSpec")

                Using con As SQLiteConnection = DBManager.GetConnectDB()
                    Using da As New SQLiteDataAdapter(wDeleSQL.ToString, con)
                        da.SelectCommand.Parameters.AddWithValue("@DataSpec", iDataSpec)
                        Using dataTable As New DataTable
                            da.Fill(dataTable)
                            If dataTable.Rows.Count = 1 Then
                                da.UpdateCommand = DBManager.GetSqlUpdateCmd(con, DBManager.TABLE_JVDATA_ADMIN, DBManager.COL_JVDATA_ADMIN)
                            Else
                                da.InsertCommand = DBManager.GetSqlInsertCmd(con, DBManager.TABLE_JVDATA_ADMIN, DBManager.COL_JVDATA_ADMIN)
                                dataTable.Rows.Add()
                                dataTable.Rows(0).Item("DataSpec") = iDataSpec
                            End If
                            ' OrgFName becomes BLDN's next from-time.
                            dataTable.Rows(0).Item("LastTime") = OrgFName
                            da.Update(dataTable)
                        End Using
                    End Using
                End Using

            End If

        Catch ex As Exception
            Call ExceptionProcess(ex)
        Finally
            Call SetDspMsg("", "", "", "", "")
            Call SetDspFileName("")
            _AxJVLink.JVClose()
        End Try

    End Sub

    ''' <summary>
    ''' Fetches the COMM kind. Only CS records are stored, through DBAccessCourse.EntryData.
    ''' </summary>
    Private Sub GetJraVanDataCOMM()

        Dim iDataSpec As String
        Dim iFromTime As String
        Dim wlineMsg As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim iOption As Integer = 1
        Dim curDataIndex As Integer
        Dim totalDataSize As Integer
        Dim downloadCount As Integer
        Dim rtn As Integer
        Dim OrgFName As String = ""
        Dim wRcDate As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wRcTime As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wComp As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wSsR As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wNum As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wDeleSQL As New System.Text.StringBuilder("")

        Try

            If _ServerMaintenanceFlg = 0 Then

                Call ButtonState(False)

                iDataSpec = JraVanSetInfo._DataSpecCOMM
                ' Used unchanged as JVOpen's from-time.
                iFromTime = JraVanSetInfo._LastTimeCOMM

                iOption = 1

                OrgFName = ""

                wlineMsg.Clear()
                wlineMsg.Append(Mid(iFromTime, 1, 4))
                wlineMsg.Append("/")
                wlineMsg.Append(Mid(iFromTime, 5, 2))
                wlineMsg.Append("/")
                wlineMsg.Append(Mid(iFromTime, 7, 2))
                wlineMsg.Append(" ")
                wlineMsg.Append(Mid(iFromTime, 9, 2))
                wlineMsg.Append(":")
                wlineMsg.Append(Mid(iFromTime, 11, 2))
                wlineMsg.Append(":")
                wlineMsg.Append(Mid(iFromTime, 13, 2))
                wlineMsg.Append("～")
                LblMsg.Text = wlineMsg.ToString()

                If iFromTime <= DateTimeCom.GetDateAddFormat( _
                     DateInterval.Year, -1, Now, "yyyyMMdd999999") Then
                    iOption = 4
                End If

                Using mutex As New System.Threading.Mutex(False, "JV-LINK")

                    Try

                        mutex.WaitOne()
                        ' Same call and result-code handling as the other fetches.
                        rtn = _AxJVLink.JVOpen(iDataSpec, iFromTime, iOption, downloadCount, totalDataSize, OrgFName)

                        If rtn = 0 Then
                        ElseIf rtn = -1 Then
                            Exit Sub
                        ElseIf rtn = -2 Then
                            Exit Sub
                        ElseIf rtn = -504 Then
                            _ServerMaintenanceFlg = 1
                            Exit Sub
                        Else
                            MessageBox.Show(JraVan.GetJVOpenError(rtn), APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            If -303 <= rtn And rtn <= -301 Then
                                Call WebCom.WebNavigate1(JRA_VAN_KEY_SETUP_URL)
                                End
                            Else
                                Exit Sub
                            End If
                        End If

                        If rtn <> 0 Then
                            Call SetDspMsg(iDataSpec, JraVan.GetJVOpenError(rtn), "", "", "")
                            Exit Sub
                        End If

                        If 0 <> totalDataSize Then
                            ProgressBar1.Visible = True
                            ProgressBar1.Minimum = 0
                            ProgressBar1.Maximum = totalDataSize
                        End If

                        Do While (curDataIndex < totalDataSize) AndAlso (0 <> totalDataSize)

                            curDataIndex = _AxJVLink.JVStatus()

                            If curDataIndex = -502 Then
                                Call SetDspMsg(iDataSpec, "JVStatus Error:ダウンロード失敗", "", "", "")
                                Exit Sub
                            ElseIf curDataIndex = -203 Then
                                Call SetDspMsg(iDataSpec, "JVStatus Error:JVOpenが行なわれていない", "", "", "")
                                Exit Sub
                            ElseIf curDataIndex = -201 Then
                                Call SetDspMsg(iDataSpec, "JVStatus Error:JVinitが行なわれていない", "", "", "")
                                Exit Sub
                            End If

                            If Not (curDataIndex < 0) Then
                                'readDataがtotalDataSizeを超えないようにするため、curDataIndexがtotalDataSizeを超えていた場合には更新しないようにする
                                If Not (curDataIndex > totalDataSize) Then
                                    ProgressBar1.Value = curDataIndex
                                    ProgressBar1.Refresh()
                                End If
                            End If


                            Call SetDspMsg(iDataSpec, "ファイルダウンロード中です", "", "", "")
                            System.Threading.Thread.Sleep(1000)

                        Loop

                    Catch ex As Exception
                        Throw
                    Finally
                        mutex.ReleaseMutex()
                    End Try

                End Using

                ProgressBar1.Visible = False

                'バッファの確保
                Dim buff As Byte() = New Byte(0) {}
                'バッファサイズ
                Dim buffSize As Integer = 200000
                'ダウンロードするデータ数だけレコードを読み込む
                Dim fName As String = ""

                Dim recType As String
                Dim kaijyoNo As String
                Dim kyori As String
                Dim trackCd As String

                Dim intJVGets As Integer = 0
                Do
                    ReDim buff(0)
                    intJVGets = _AxJVLink.JVGets(buff, buffSize, fName)
                    If intJVGets > 0 Then
                        recType = TypeChangeCom.byte2str(buff, 1, 2)
                        Call SetDspFileName(fName)
                        ' CS is the only stored type, and no flag beyond COMM_TorikomiFlg is
                        ' checked.
                        If recType = "CS" Then

                            ' The two characters at 12 are a code for GetKaijyoName. The four at
                            ' 14 are shown with an "m" suffix. The two at 18 go to GetTrackName
                            ' together with the constant 1.
                            kaijyoNo = TypeChangeCom.byte2str(buff, 12, 2)
                            kyori = TypeChangeCom.byte2str(buff, 14, 4)
                            trackCd = TypeChangeCom.byte2str(buff, 18, 2)

                            wComp.Clear()
                            wComp.Append(iDataSpec)
                            wComp.Append(":")
                            wComp.Append(recType)
                            wRcDate.Clear()
                            wRcDate.Append(kaijyoNo)
                            wRcDate.Append(":")
                            wRcDate.Append(KeibaInfo.GetKaijyoName(kaijyoNo))
                            wRcTime.Clear()
                            wRcTime.Append(kyori)
                            wRcTime.Append("m")
                            wSsR.Clear()
                            wSsR.Append(KeibaInfo.GetTrackName(1, trackCd))
                            Call SetDspMsg(wComp.ToString(), wRcDate.ToString(), wRcTime.ToString(), _
                                           wSsR.ToString(), "")
                            ' The raw buffer goes to EntryData, which picks out its own fields.
                            Call DBAccessCourse.EntryData(buff)
                        Else
                            Call SetDspMsg(iDataSpec, "SKIP", "", "", "")
                            _AxJVLink.JVSkip()
                        End If
                    ElseIf intJVGets = -1 Then
                    ElseIf intJVGets = 0 Then
                        Exit Do
                    ElseIf intJVGets < -1 Then
                        Call SetDspMsg(iDataSpec, JraVan.GetJVReadError(intJVGets), "", "", "")
                        ' Leaves before the admin write, so COMM's LastTime stays old.
                        Exit Sub
                    End If
                Loop

                'コントロールデータに登録
                wDeleSQL.Clear()
                wDeleSQL.Append("SELECT * FROM JVDATA_ADMIN WHERE DataSpec = @DataSpec")

                Using con As SQLiteConnection = DBManager.GetConnectDB()
                    Using da As New SQLiteDataAdapter(wDeleSQL.ToString, con)
                        da.SelectCommand.Parameters.AddWithValue("@DataSpec", iDataSpec)
                        Using dataTable As New DataTable
                            da.Fill(dataTable)
                            If dataTable.Rows.Count = 1 Then
                                da.UpdateCommand = DBManager.GetSqlUpdateCmd(con, DBManager.TABLE_JVDATA_ADMIN, DBManager.COL_JVDATA_ADMIN)
                            Else
                                da.InsertCommand = DBManager.GetSqlInsertCmd(con, DBManager.TABLE_JVDATA_ADMIN, DBManager.COL_JVDATA_ADMIN)
                                dataTable.Rows.Add()
                                dataTable.Rows(0).Item("DataSpec") = iDataSpec
                            End If
                            ' OrgFName becomes COMM's next from-time.
                            dataTable.Rows(0).Item("LastTime") = OrgFName
                            da.Update(dataTable)
                        End Using
                    End Using
                End Using

            End If

        Catch ex As Exception
            Call ExceptionProcess(ex)
        Finally
            Call SetDspMsg("", "", "", "", "")
            Call SetDspFileName("")
            _AxJVLink.JVClose()
        End Try

    End Sub

    ''' <summary>
    ''' Fetches the SLOP kind. Only HC records are stored, through DBAccessChokyoHanro.
    ''' </summary>
    Private Sub GetJraVanDataSLOP()

        Dim iDataSpec As String
        Dim iFromTime As String
        Dim wlineMsg As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim iOption As Integer = 1
        Dim curDataIndex As Integer
        Dim totalDataSize As Integer
        Dim downloadCount As Integer
        Dim rtn As Integer
        Dim OrgFName As String = ""
        Dim wRcDate As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wRcTime As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wComp As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wSsR As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wNum As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wDeleSQL As New System.Text.StringBuilder("")

        Try

            If _ServerMaintenanceFlg = 0 Then

                Call ButtonState(False)

                iDataSpec = JraVanSetInfo._DataSpecSLOP
                ' Used unchanged as JVOpen's from-time.
                iFromTime = JraVanSetInfo._LastTimeSLOP

                iOption = 1

                OrgFName = ""

                wlineMsg.Clear()
                wlineMsg.Append(Mid(iFromTime, 1, 4))
                wlineMsg.Append("/")
                wlineMsg.Append(Mid(iFromTime, 5, 2))
                wlineMsg.Append("/")
                wlineMsg.Append(Mid(iFromTime, 7, 2))
                wlineMsg.Append(" ")
                wlineMsg.Append(Mid(iFromTime, 9, 2))
                wlineMsg.Append(":")
                wlineMsg.Append(Mid(iFromTime, 11, 2))
                wlineMsg.Append(":")
                wlineMsg.Append(Mid(iFromTime, 13, 2))
                wlineMsg.Append("～")
                LblMsg.Text = wlineMsg.ToString()

                If iFromTime <= DateTimeCom.GetDateAddFormat( _
                     DateInterval.Year, -1, Now, "yyyyMMdd999999") Then
                    iOption = 4
                End If

                Using mutex As New System.Threading.Mutex(False, "JV-LINK")

                    Try

                        mutex.WaitOne()
                        ' Same call and result-code handling as the other fetches.
                        rtn = _AxJVLink.JVOpen(iDataSpec, iFromTime, iOption, downloadCount, totalDataSize, OrgFName)

                        If rtn = 0 Then
                        ElseIf rtn = -1 Then
                            Exit Sub
                        ElseIf rtn = -2 Then
                            Exit Sub
                        ElseIf rtn = -504 Then
                            _ServerMaintenanceFlg = 1
                            Exit Sub
                        Else
                            MessageBox.Show(JraVan.GetJVOpenError(rtn), APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            If -303 <= rtn And rtn <= -301 Then
                                Call WebCom.WebNavigate1(JRA_VAN_KEY_SETUP_URL)
                                End
                            Else
                                Exit Sub
                            End If
                        End If

                        If rtn <> 0 Then
                            Call SetDspMsg(iDataSpec, JraVan.GetJVOpenError(rtn), "", "", "")
                            Exit Sub
                        End If

                        If 0 <> totalDataSize Then
                            ProgressBar1.Visible = True
                            ProgressBar1.Minimum = 0
                            ProgressBar1.Maximum = totalDataSize
                        End If

                        Do While (curDataIndex < totalDataSize) AndAlso (0 <> totalDataSize)

                            curDataIndex = _AxJVLink.JVStatus()

                            If curDataIndex = -502 Then
                                Call SetDspMsg(iDataSpec, "JVStatus Error:ダウンロード失敗", "", "", "")
                                Exit Sub
                            ElseIf curDataIndex = -203 Then
                                Call SetDspMsg(iDataSpec, "JVStatus Error:JVOpenが行なわれていない", "", "", "")
                                Exit Sub
                            ElseIf curDataIndex = -201 Then
                                Call SetDspMsg(iDataSpec, "JVStatus Error:JVinitが行なわれていない", "", "", "")
                                Exit Sub
                            End If

                            If Not (curDataIndex < 0) Then
                                'readDataがtotalDataSizeを超えないようにするため、curDataIndexがtotalDataSizeを超えていた場合には更新しないようにする
                                If Not (curDataIndex > totalDataSize) Then
                                    ProgressBar1.Value = curDataIndex
                                    ProgressBar1.Refresh()
                                End If
                            End If


                            Call SetDspMsg(iDataSpec, "ファイルダウンロード中です", "", "", "")
                            System.Threading.Thread.Sleep(1000)

                        Loop

                    Catch ex As Exception
                        Throw
                    Finally
                        mutex.ReleaseMutex()
                    End Try

                End Using

                ProgressBar1.Visible = False

                'バッファの確保
                Dim buff As Byte() = New Byte(0) {}
                'バッファサイズ
                Dim buffSize As Integer = 200000
                'ダウンロードするデータ数だけレコードを読み込む
                Dim fName As String = ""

                Dim recType As String
                Dim trecenKbn As String
                Dim choukyouYmd As String
                Dim choukyouHms As String
                Dim kettoTourokuBanngou As String

                Dim intJVGets As Integer = 0
                Do
                    ReDim buff(0)
                    intJVGets = _AxJVLink.JVGets(buff, buffSize, fName)
                    If intJVGets > 0 Then
                        recType = TypeChangeCom.byte2str(buff, 1, 2)
                        Call SetDspFileName(fName)
                        ' HC is the only stored type here, and no per-type flag is checked.
                        If recType = "HC" Then

                            ' Record layout used for the label: one character at 12, eight at 13,
                            ' four at 21 and ten at 25. The WC records in GetJraVanDataWOOD use
                            ' the same layout.
                            trecenKbn = TypeChangeCom.byte2str(buff, 12, 1)
                            choukyouYmd = TypeChangeCom.byte2str(buff, 13, 8)
                            choukyouHms = TypeChangeCom.byte2str(buff, 21, 4)
                            kettoTourokuBanngou = TypeChangeCom.byte2str(buff, 25, 10)

                            wComp.Clear()
                            wComp.Append(iDataSpec)
                            wComp.Append(":")
                            wComp.Append(recType)
                            wRcDate.Clear()
                            wRcDate.Append("トレセン区分:")
                            wRcDate.Append(trecenKbn)
                            wRcTime.Clear()
                            wRcTime.Append("調教日:")
                            wRcTime.Append(choukyouYmd)
                            wSsR.Clear()
                            wSsR.Append("調教時刻:")
                            wSsR.Append(choukyouHms)
                            wNum.Clear()
                            wNum.Append("血統登録番号:")
                            wNum.Append(kettoTourokuBanngou)
                            ' All five lines are used for an HC record: the type, then the one-,
                            ' eight-, four- and ten-character fields, each after its own prefix.
                            Call SetDspMsg(wComp.ToString(), wRcDate.ToString(), wRcTime.ToString(), _
                                           wSsR.ToString(), wNum.ToString())
                            ' HC records go to EntryData with the raw buffer.
                            Call DBAccessChokyoHanro.EntryData(buff)
                        Else
                            Call SetDspMsg(iDataSpec, "SKIP", "", "", "")
                            _AxJVLink.JVSkip()
                        End If
                    ElseIf intJVGets = -1 Then
                    ElseIf intJVGets = 0 Then
                        Exit Do
                    ElseIf intJVGets < -1 Then
                        Call SetDspMsg(iDataSpec, JraVan.GetJVReadError(intJVGets), "", "", "")
                        Exit Sub
                    End If
                Loop

                'コントロールデータに登録
                wDeleSQL.Clear()
                wDeleSQL.Append("SELECT * FROM JVDATA_ADMIN WHERE DataSpec = @DataSpec")

                Using con As SQLiteConnection = DBManager.GetConnectDB()
                    Using da As New SQLiteDataAdapter(wDeleSQL.ToString, con)
                        da.SelectCommand.Parameters.AddWithValue("@DataSpec", iDataSpec)
                        Using dataTable As New DataTable
                            da.Fill(dataTable)
                            If dataTable.Rows.Count = 1 Then
                                da.UpdateCommand = DBManager.GetSqlUpdateCmd(con, DBManager.TABLE_JVDATA_ADMIN, DBManager.COL_JVDATA_ADMIN)
                            Else
                                da.InsertCommand = DBManager.GetSqlInsertCmd(con, DBManager.TABLE_JVDATA_ADMIN, DBManager.COL_JVDATA_ADMIN)
                                dataTable.Rows.Add()
                                dataTable.Rows(0).Item("DataSpec") = iDataSpec
                            End If
                            ' OrgFName becomes SLOP's next from-time.
                            dataTable.Rows(0).Item("LastTime") = OrgFName
                            da.Update(dataTable)
                        End Using
                    End Using
                End Using

            End If

        Catch ex As Exception
            Call ExceptionProcess(ex)
        Finally
            Call SetDspMsg("", "", "", "", "")
            Call SetDspFileName("")
            _AxJVLink.JVClose()
        End Try

    End Sub

    ''' <summary>
    ''' Fetches the WOOD kind. Only WC records are stored, through DBAccessChokyoWood. The flow
    ''' matches GetJraVanDataSLOP.
    ''' </summary>
    Private Sub GetJraVanDataWOOD()

        Dim iDataSpec As String
        Dim iFromTime As String
        Dim wlineMsg As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim iOption As Integer = 1
        Dim curDataIndex As Integer
        Dim totalDataSize As Integer
        Dim downloadCount As Integer
        Dim rtn As Integer
        Dim OrgFName As String = ""
        Dim wRcDate As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wRcTime As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wComp As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wSsR As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wNum As System.Text.StringBuilder = New System.Text.StringBuilder("")
        Dim wDeleSQL As New System.Text.StringBuilder("")

        Try

            If _ServerMaintenanceFlg = 0 Then

                Call ButtonState(False)

                iDataSpec = JraVanSetInfo._DataSpecWOOD
                ' Used unchanged as JVOpen's from-time.
                iFromTime = JraVanSetInfo._LastTimeWOOD

                iOption = 1

                OrgFName = ""

                wlineMsg.Clear()
                wlineMsg.Append(Mid(iFromTime, 1, 4))
                wlineMsg.Append("/")
                wlineMsg.Append(Mid(iFromTime, 5, 2))
                wlineMsg.Append("/")
                wlineMsg.Append(Mid(iFromTime, 7, 2))
                wlineMsg.Append(" ")
                wlineMsg.Append(Mid(iFromTime, 9, 2))
                wlineMsg.Append(":")
                wlineMsg.Append(Mid(iFromTime, 11, 2))
                wlineMsg.Append(":")
                wlineMsg.Append(Mid(iFromTime, 13, 2))
                wlineMsg.Append("～")
                LblMsg.Text = wlineMsg.ToString()

                If iFromTime <= DateTimeCom.GetDateAddFormat( _
                     DateInterval.Year, -1, Now, "yyyyMMdd999999") Then
                    iOption = 4
                End If

                Using mutex As New System.Threading.Mutex(False, "JV-LINK")

                    Try

                        mutex.WaitOne()
                        ' Same call and result-code handling as the other fetches.
                        rtn = _AxJVLink.JVOpen(iDataSpec, iFromTime, iOption, downloadCount, totalDataSize, OrgFName)

                        If rtn = 0 Then
                        ElseIf rtn = -1 Then
                            Exit Sub
                        ElseIf rtn = -2 Then
                            Exit Sub
                        ElseIf rtn = -504 Then
                            _ServerMaintenanceFlg = 1
                            Exit Sub
                        Else
                            MessageBox.Show(JraVan.GetJVOpenError(rtn), APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            If -303 <= rtn And rtn <= -301 Then
                                Call WebCom.WebNavigate1(JRA_VAN_KEY_SETUP_URL)
                                End
                            Else
                                Exit Sub
                            End If
                        End If

                        If rtn <> 0 Then
                            Call SetDspMsg(iDataSpec, JraVan.GetJVOpenError(rtn), "", "", "")
                            Exit Sub
                        End If

                        If 0 <> totalDataSize Then
                            ProgressBar1.Visible = True
                            ProgressBar1.Minimum = 0
                            ProgressBar1.Maximum = totalDataSize
                        End If

                        Do While (curDataIndex < totalDataSize) AndAlso (0 <> totalDataSize)

                            curDataIndex = _AxJVLink.JVStatus()

                            If curDataIndex = -502 Then
                                Call SetDspMsg(iDataSpec, "JVStatus Error:ダウンロード失敗", "", "", "")
                                Exit Sub
                            ElseIf curDataIndex = -203 Then
                                Call SetDspMsg(iDataSpec, "JVStatus Error:JVOpenが行なわれていない", "", "", "")
                                Exit Sub
                            ElseIf curDataIndex = -201 Then
                                Call SetDspMsg(iDataSpec, "JVStatus Error:JVinitが行なわれていない", "", "", "")
                                Exit Sub
                            End If

                            If Not (curDataIndex < 0) Then
                                'readDataがtotalDataSizeを超えないようにするため、curDataIndexがtotalDataSizeを超えていた場合には更新しないようにする
                                If Not (curDataIndex > totalDataSize) Then
                                    ProgressBar1.Value = curDataIndex
                                    ProgressBar1.Refresh()
                                End If
                            End If


                            Call SetDspMsg(iDataSpec, "ファイルダウンロード中です", "", "", "")
                            System.Threading.Thread.Sleep(1000)

                        Loop

                    Catch ex As Exception
                        Throw
                    Finally
                        mutex.ReleaseMutex()
                    End Try

                End Using

                ProgressBar1.Visible = False

                'バッファの確保
                Dim buff As Byte() = New Byte(0) {}
                'バッファサイズ
                Dim buffSize As Integer = 200000
                'ダウンロードするデータ数だけレコードを読み込む
                Dim fName As String = ""

                Dim recType As String
                Dim trecenKbn As String
                Dim choukyouYmd As String
                Dim choukyouHms As String
                Dim kettoTourokuBanngou As String

                Dim intJVGets As Integer = 0
                Do
                    ReDim buff(0)
                    intJVGets = _AxJVLink.JVGets(buff, buffSize, fName)
                    If intJVGets > 0 Then
                        recType = TypeChangeCom.byte2str(buff, 1, 2)
                        Call SetDspFileName(fName)
                        ' WC is the only stored type here, and no per-type flag is checked.
                        If recType = "WC" Then

                            trecenKbn = TypeChangeCom.byte2str(buff, 12, 1)
                            choukyouYmd = TypeChangeCom.byte2str(buff, 13, 8)
                            choukyouHms = TypeChangeCom.byte2str(buff, 21, 4)
                            kettoTourokuBanngou = TypeChangeCom.byte2str(buff, 25, 10)

                            wComp.Clear()
                            wComp.Append(iDataSpec)
                            wComp.Append(":")
                            wComp.Append(recType)
                            wRcDate.Clear()
                            wRcDate.Append("トレセン区分:")
                            wRcDate.Append(trecenKbn)
                            wRcTime.Clear()
                            wRcTime.Append("調教日:")
                            wRcTime.Append(choukyouYmd)
                            wSsR.Clear()
                            wSsR.Append("調教時刻:")
                            wSsR.Append(choukyouHms)
                            wNum.Clear()
                            wNum.Append("血統登録番号:")
                            wNum.Append(kettoTourokuBanngou)
                            ' Same five-line layout as for HC records in the SLOP fetch.
                            Call SetDspMsg(wComp.ToString(), wRcDate.ToString(), wRcTime.ToString(), _
                                           wSsR.ToString(), wNum.ToString())
                            ' WC records go to EntryData with the raw buffer.
                            Call DBAccessChokyoWood.EntryData(buff)
                        Else
                            Call SetDspMsg(iDataSpec, "SKIP", "", "", "")
                            _AxJVLink.JVSkip()
                        End If
                    ElseIf intJVGets = -1 Then
                    ElseIf intJVGets = 0 Then
                        Exit Do
                    ElseIf intJVGets < -1 Then
                        Call SetDspMsg(iDataSpec, JraVan.GetJVReadError(intJVGets), "", "", "")
                        Exit Sub
                    End If
                Loop

                'コントロールデータに登録
                wDeleSQL.Clear()
                wDeleSQL.Append("SELECT * FROM JVDATA_ADMIN WHERE DataSpec = @DataSpec")

                Using con As SQLiteConnection = DBManager.GetConnectDB()
                    Using da As New SQLiteDataAdapter(wDeleSQL.ToString, con)
                        da.SelectCommand.Parameters.AddWithValue("@DataSpec", iDataSpec)
                        Using dataTable As New DataTable
                            da.Fill(dataTable)
                            If dataTable.Rows.Count = 1 Then
                                da.UpdateCommand = DBManager.GetSqlUpdateCmd(con, DBManager.TABLE_JVDATA_ADMIN, DBManager.COL_JVDATA_ADMIN)
                            Else
                                da.InsertCommand = DBManager.GetSqlInsertCmd(con, DBManager.TABLE_JVDATA_ADMIN, DBManager.COL_JVDATA_ADMIN)
                                dataTable.Rows.Add()
                                dataTable.Rows(0).Item("DataSpec") = iDataSpec
                            End If
                            ' OrgFName becomes WOOD's next from-time.
                            dataTable.Rows(0).Item("LastTime") = OrgFName
                            da.Update(dataTable)
                        End Using
                    End Using
                End Using


            End If

        Catch ex As Exception
            Call ExceptionProcess(ex)
        Finally
            Call SetDspMsg("", "", "", "", "")
            Call SetDspFileName("")
            ' The last fetch in GetJraVanData ends here. JVClose runs once more when the form
            ' closes.
            _AxJVLink.JVClose()
        End Try

    End Sub

    ''' <summary>
    ''' Runs on Shown rather than in the constructor, so the form is on screen before the blocking
    ''' download starts. The form closes afterwards whatever the outcome.
    ''' </summary>
    Private Sub JraVanSetupDataForm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Tested here rather than in the constructor, so the decision reflects a switch to mode 1
        ' made by InitShori.
        If _Mode = 0 Then
            Try
                ' GetJraVanData catches its own exceptions, so this Catch is a second layer. The
                ' Finally closes the form even after an error.
                Call GetJraVanData()
            Catch ex As Exception
                Call ExceptionProcess(ex)
            Finally
                ' Close raises FormClosing, which calls JVClose again after the fetches' own
                ' calls.
                Me.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Refresh paints the label at once and DoEvents handles pending messages, because the whole
    ''' download runs on the UI thread.
    ''' </summary>
    Private Sub SetDspFileName(ByVal pMsg As String)

        Try
            ' Called for every record read, so each call's repaint and message pumping add up over
            ' a large download.
            lblFileName.Text = pMsg
            lblFileName.Refresh()
            Application.DoEvents()
        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the five label lines in order; callers pass "" to blank a line. ByRef on literals and
    ''' ToString() results passes temporary copies, so no caller variable is changed here.
    ''' </summary>
    Private Sub SetDspMsg(ByRef pMsg1 As String, ByRef pMsg2 As String, ByRef pMsg3 As String, ByRef pMsg4 As String, ByRef pMsg5 As String)

        Try
            ' pMsg1 to pMsg5 go to lblMsg1 to lblMsg5 in order. LblMsg, which holds the from-time,
            ' is not among them.
            lblMsg1.Text = pMsg1
            lblMsg2.Text = pMsg2
            lblMsg3.Text = pMsg3
            lblMsg4.Text = pMsg4
            lblMsg5.Text = pMsg5
            ' Unlike SetDspFileName, there is no Refresh here. DoEvents alone lets the labels'
            ' pending repaints run.
            Application.DoEvents()
        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns Cancel to a caller that used ShowDialog.
    ''' </summary>
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Try
            ' Setting DialogResult closes a form shown with ShowDialog, and the explicit Close
            ' also covers a form shown modelessly.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Closes JV-Link on every way out, including closes from BtnOK, the Shown handler and the
    ''' close box. The fetch methods also call JVClose in their own Finally.
    ''' </summary>
    Private Sub JraVanSetupDataForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            ' Errors from JVClose are reported, but the close still goes on, because e.Cancel is
            ' never set.
            _AxJVLink.JVClose()
        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The controls are disabled before the confirmation and re-enabled in Finally whatever the
    ''' answer.
    ''' </summary>
    Private Sub BtnDbRestruct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDbRestruct.Click
        Try

            Call ButtonState(False)

            If MessageBox.Show(Me, "全てのデータが削除されますが、よろしいですか？", _
                               APP_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then

                '削除

                Dim files As String() = System.IO.Directory.GetFiles(DBManager.DataBasePath, "*." & DBManager.DATABASE_EXTENSION)

                ' Deletes every file with DATABASE_EXTENSION in DataBasePath, not just one
                ' database. CheckCreateTable is then called to create the tables again.
                For Each file As String In files
                    ' File.Delete throws an IOException for a file still held open. That stops the
                    ' loop and goes to the Catch, and files already deleted stay deleted.
                    System.IO.File.Delete(file)
                Next

                ' Runs only after every file in the list was deleted without an exception.
                Call DBManager.CheckCreateTable()

                ' If the recreated JVDATA_ADMIN has no rows, _Mode becomes 1, and the earlier
                ' LastTime values stay in JraVanSetInfo because no row overwrites them.
                Call InitShori()

                ' Shown only when the deletion, the table creation and InitShori all finished
                ' without an exception.
                MessageBox.Show(Me, "初期化が完了しました", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

        Catch ex As Exception
            Call ExceptionProcess(ex)
        Finally
            ' Also runs when the user answers No or when an error occurs, so the controls never
            ' stay disabled after this button.
            Call ButtonState(True)
        End Try
    End Sub

    ''' <summary>
    ''' Every fetch method calls this with False and none calls it with True. Only BtnDbRestruct
    ''' turns the controls back on, since the form closes after fetching.
    ''' </summary>
    Private Sub ButtonState(ByVal pEnable As Boolean)

        Try

            ' The date picker is disabled too, so the from-date cannot change while a fetch is
            ' running.
            DateTimePicker1.Enabled = pEnable
            BtnDbRestruct.Enabled = pEnable
            BtnOK.Enabled = pEnable
            BtnCancel.Enabled = pEnable

        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try

    End Sub

End Class
