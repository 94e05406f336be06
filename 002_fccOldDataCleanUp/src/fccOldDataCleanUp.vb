Imports System.Windows.Forms


Module fccOldDataCleanUp

    ''' <summary>
    ''' Runs forever and wakes every five minutes. Every 13th wake it removes duplicate log rows. In
    ''' the configured hour it purges rows older than the retention period.
    ''' </summary>
    Public Sub main()
        Dim WakeCount As Integer
        Dim Wh As String
        Dim DelFlag As Boolean
        Dim DelRcrdCnt As Integer
        Dim RcrdCntLptr As Integer
        Dim RcrdPtr As Integer
        Dim LogCount As Integer
        Dim CheckCount As Integer

        ' The process list includes this process, so an upper bound other than 0 means another
        ' copy is running and this one exits.
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) <> 0 Then
            End
        End If

        ServerData.ApPath = Application.StartupPath
        ServerData.DBPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\FileCreateChecker"
        ServerData.DBFullPath = ServerData.DBPath & "\fccDatabase.fcc"
        ServerData.DBName = "fccDatabase"

        Dim RetentionStartDate As DateTime
        Dim CmpctExec As Boolean

        Dim PurgeDone As Boolean
        Dim GroupPtr As Integer

        PurgeDone = False
        WakeCount = 0


        ' One pass per iteration, followed by the 300000 ms (five minute) sleep at the bottom.
        Do
            ' The stop request is read on every wake and reset to "0" before exiting, so one
            ' request stops one instance.
            If RegAccess7.GetReg(ServerData.RegKey, ServerData.RegCleanUpEndRequest) = "1" Then
                RegAccess7.SetReg(ServerData.RegKey, ServerData.RegCleanUpEndRequest, "0")
                End
            End If

            WakeCount = WakeCount + 1
            ' The pass runs when the counter reaches 13. The first run is after 12 sleeps (60
            ' minutes), then every 13 sleeps (65 minutes).
            If WakeCount > 12 Then
                WakeCount = 0
                ' Raised while the database is open and busy, and set back to "0" after
                ' compaction.
                RegAccess7.SetReg(ServerData.RegKey, ServerData.RegCleanUpworking, "1")
                CmpctExec = False

                If DBFunctionFccR.DBOpen(DBFunctionFccR.cn1, ServerData.DBName, ServerData.DBPath, 801) = True Then


                    Try
                        ' First pass: an 'M' row that has a matching 'C' row (same file, times to
                        ' the second, size, user, machine) is deleted together with every
                        ' identical 'M' row.
                        Do
                            DelFlag = False
                            If DBFunctionFccR.RecordCountGet(DBFunctionFccR.cn1, DBFunctionFccR.cmd1, DBFunctionFccR.dr1, ServerData.DBName, _
                                                                                        "AccessInfo", "Kind = 'M'", _
                                                                                        LogCount, "802") = True Then
                                If LogCount > 0 Then
                                    RcrdPtr = 0
                                    ' RecordGet moves RcrdPtr on, so each turn reads the next row.
                                    For CheckCount = 1 To LogCount
                                        If DBFunctionFccR.RecordGet(DBFunctionFccR.cn1, DBFunctionFccR.cmd1, DBFunctionFccR.dr1, ServerData.DBName, _
                                                                                        "AccessInfo", "Kind = 'M'", _
                                                                                        RcrdPtr, "803") = True Then
                                            ' Fills the shared LogFmt from reader 1, the reader
                                            ' RecordGet just used.
                                            RecordDataGet(LogFmt, 1)

                                            Wh = ""
                                            SQLDel1(LogFmt, Wh)

                                            Dim Wh2 As String

                                            Wh2 = ""
                                            SQLDel2(LogFmt, Wh2)
                                            If DBFunctionFccR.RecordCountGet(DBFunctionFccR.cn1, DBFunctionFccR.cmd2, DBFunctionFccR.dr2, ServerData.DBName, _
                                                                                                    "AccessInfo", Wh, _
                                                                                                    RcrdCntLptr, "815") = True Then
                                                ' Deletes only if at least one 'C' row matches this
                                                ' 'M' row.
                                                If RcrdCntLptr > 0 Then
                                                    Try
                                                        If DBFunctionFccR.RecordDelete(DBFunctionFccR.cn1, DBFunctionFccR.cmd1, DBFunctionFccR.dr1, ServerData.DBName, _
                                                                                                    "AccessInfo", Wh2, "804") = True Then
                                                            CmpctExec = True
                                                            ' Rows still matching after the first delete are
                                                            ' retried once per remaining row, stopping at the
                                                            ' first failed delete.
                                                            If DBFunctionFccR.RecordCountGet(DBFunctionFccR.cn1, DBFunctionFccR.cmd2, DBFunctionFccR.dr2, ServerData.DBName, _
                                                                                                                "AccessInfo", Wh2, _
                                                                                                                DelRcrdCnt, "805") = True Then
                                                                If DelRcrdCnt > 0 Then
                                                                    For RcrdCntLptr = 1 To DelRcrdCnt
                                                                        If DBFunctionFccR.RecordDelete(DBFunctionFccR.cn1, DBFunctionFccR.cmd2, DBFunctionFccR.dr2, ServerData.DBName, _
                                                                                                                        "AccessInfo", Wh2, "806") = False Then
                                                                            Exit For
                                                                        End If
                                                                    Next RcrdCntLptr
                                                                End If
                                                            End If
                                                            ' The row set has changed, so the count and scan
                                                            ' start over. The Do loop ends only after a full
                                                            ' scan deletes nothing.
                                                            DelFlag = True
                                                            Exit For
                                                        End If
                                                    Catch ex As Exception

                                                    End Try
                                                End If
                                            End If
                                        End If
                                    Next CheckCount
                                End If
                            End If
                            If DelFlag = False Then
                                Exit Do
                            End If
                        Loop
                    Catch ex As Exception

                    End Try


                    Try
                        ' Second pass: of identical 'M' rows, the first one read is kept and the
                        ' others are relabelled 'W', then all 'W' rows are deleted together.
                        Dim Wk As Boolean
                        Wk = False

                        ' Old Data update
                        Do
                            DelFlag = False
                            If DBFunctionFccR.RecordCountGet(DBFunctionFccR.cn1, DBFunctionFccR.cmd1, DBFunctionFccR.dr1, ServerData.DBName, _
                                                                                        "AccessInfo", "Kind = 'M'", _
                                                                                        LogCount, "807") = True Then
                                If LogCount > 1 Then
                                    RcrdPtr = 0
                                    For CheckCount = 1 To LogCount
                                        DelFlag = False
                                        If DBFunctionFccR.RecordGet(DBFunctionFccR.cn1, DBFunctionFccR.cmd1, DBFunctionFccR.dr1, ServerData.DBName, _
                                                                                        "AccessInfo", "Kind = 'M'", _
                                                                                        RcrdPtr, "808") = True Then
                                            RecordDataGet(LogFmt, 1)

                                            Wh = ""
                                            SQLDel2(LogFmt, Wh)
                                            If DBFunctionFccR.RecordCountGet(DBFunctionFccR.cn1, DBFunctionFccR.cmd2, DBFunctionFccR.dr2, ServerData.DBName, _
                                                                                                    "AccessInfo", Wh, _
                                                                                                    RcrdCntLptr, "809") = True Then
                                                ' A group of one has nothing to remove.
                                                If RcrdCntLptr > 1 Then
                                                    GroupPtr = 0
                                                    For DelRcrdCnt = 1 To RcrdCntLptr
                                                        If DBFunctionFccR.RecordGet(DBFunctionFccR.cn1, DBFunctionFccR.cmd2, DBFunctionFccR.dr2, ServerData.DBName, _
                                                                                                    "AccessInfo", Wh, _
                                                                                                    GroupPtr, "810") = True Then
                                                            ' The first row of the group is kept. Deleting with
                                                            ' Wh here would also remove the kept row, which is
                                                            ' why the extras are marked one by one instead.
                                                            If DelRcrdCnt <> 1 Then
                                                                ' The update targets the single row with this Rno
                                                                ' (column 17) and changes its Kind to 'W', which
                                                                ' takes it out of every later 'M' query.
                                                                If DBFunctionFccR.RecordUpdate(DBFunctionFccR.cn1, DBFunctionFccR.cmd2, DBFunctionFccR.dr2, ServerData.DBName, _
                                                                                                "AccessInfo", "Rno = " & DBFunctionFccR.dr2.GetInt32(17).ToString, "Kind = 'W'", _
                                                                                                "", "810") = True Then
                                                                    DelFlag = True
                                                                    Wk = True
                                                                    ' Relabelling changes the 'M' set, so the scan
                                                                    ' restarts from a fresh count.
                                                                    Exit For
                                                                End If
                                                            End If
                                                        End If
                                                    Next DelRcrdCnt
                                                End If
                                            End If
                                        End If
                                        If DelFlag = True Then
                                            Exit For
                                        End If
                                    Next CheckCount
                                End If
                            End If
                            If DelFlag = False Then
                                Exit Do
                            End If
                        Loop
                        ' Wk shows that at least one row was relabelled, so the 'W' delete runs
                        ' only when needed.
                        If Wk = True Then
                            Try
                                If DBFunctionFccR.RecordDelete(DBFunctionFccR.cn1, DBFunctionFccR.cmd1, DBFunctionFccR.dr1, ServerData.DBName, _
                                                                                                        "AccessInfo", "Kind = 'W'", _
                                                                                                        "811") = True Then
                                    CmpctExec = True
                                    If DBFunctionFccR.RecordCountGet(DBFunctionFccR.cn1, DBFunctionFccR.cmd1, DBFunctionFccR.dr1, ServerData.DBName, _
                                                                            "AccessInfo", "Kind = 'W'", _
                                                                            RcrdCntLptr, "812") = True Then
                                        If RcrdCntLptr > 0 Then
                                            For DelRcrdCnt = 1 To RcrdCntLptr
                                                If DBFunctionFccR.RecordDelete(DBFunctionFccR.cn1, DBFunctionFccR.cmd1, DBFunctionFccR.dr1, ServerData.DBName, _
                                                                                                        "AccessInfo", "Kind = 'W'", "813") = False Then
                                                    Exit For
                                                End If
                                            Next DelRcrdCnt
                                        End If
                                    End If
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    Catch ex As Exception

                    End Try

                    ' The connection is closed before compaction, because compacting needs the
                    ' file not to be held open.
                    DBFunctionFccR.DBClose(DBFunctionFccR.cn1, "814")
                End If

                ' Compaction runs only if a delete succeeded in either pass.
                If CmpctExec = True Then
                    CompactDB("815")
                End If

                RegAccess7.SetReg(ServerData.RegKey, ServerData.RegCleanUpworking, "0")

            End If

            ' Get Timer timer
            RegWk = RegAccess7.GetReg(ServerData.RegKey, ServerData.RegTimerTime)
            ' Defaults: hour 3, day 2, retention 12 months. They are re-read on every wake, so a
            ' change in the settings file takes effect without a restart.
            If RegWk <> "" Then
                TimerTime = Integer.Parse(RegWk)
            Else
                TimerTime = 3
            End If

            RegWk = RegAccess7.GetReg(ServerData.RegKey, ServerData.RegTimerDay)
            If RegWk <> "" Then
                TimerDay = Integer.Parse(RegWk)
            Else
                TimerDay = 2
            End If

            RegWk = RegAccess7.GetReg(ServerData.RegKey, ServerData.RegTimerMonth)
            If RegWk <> "" Then
                TimerMonth = Integer.Parse(RegWk)
            Else
                TimerMonth = 12
            End If
            ' End process

            ' Get old date
            RetentionStartDate = Now.AddMonths(-TimerMonth)
            ' The cutoff is the current time moved back TimerMonth months; with 12, rows stamped
            ' more than a year before now are removed. The date goes between the Jet # delimiters
            ' year first, which Jet reads the same whatever the machine's culture.
            Wh = "OparationDate < #" & RetentionStartDate.ToString("yyyy/MM/dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "#"

            ' 0 means every day. Otherwise the value is DayOfWeek plus 1, so 1 is Sunday, 2 is
            ' Monday (the default) and 7 is Saturday.
            If (TimerDay = 0) Or (TimerDay = Now.DayOfWeek + 1) Then ' Every date / Day of week
                ' Now.Hour is 0 to 23, so the purge is due for the whole of that hour, which is
                ' about 12 wakes.
                If Now.Hour = TimerTime Then                         ' Judge timing
                    ' Timuing OK
                    If PurgeDone = False Then                        ' First time of this day
                        ' Get log

                        If ServerData.DBPath <> "" Then
                            ' The stop request is checked again just before the long delete, so a
                            ' request made during the hour is honoured.
                            If RegAccess7.GetReg(ServerData.RegKey, ServerData.RegCleanUpEndRequest) = "1" Then
                                RegAccess7.SetReg(ServerData.RegKey, ServerData.RegCleanUpEndRequest, "0")
                                End
                            End If
                            RegAccess7.SetReg(ServerData.RegKey, ServerData.RegCleanUpworking, "1")
                            ' From here, any database failure ends the process immediately and
                            ' leaves CleanUpworking at "1".
                            If DBFunctionFccR.DBOpen(DBFunctionFccR.cn1, ServerData.DBName, ServerData.DBPath, "1") = False Then
                                End
                            End If

                            If DBFunctionFccR.RecordCountGet(DBFunctionFccR.cn1, DBFunctionFccR.cmd1, DBFunctionFccR.dr1, ServerData.DBPath, _
                                                                                                    "AccessInfo", Wh, _
                                                                                                    LogCount, "2") = False Then
                                End
                            End If

                            If LogCount > 0 Then
                                If DBFunctionFccR.RecordDelete(DBFunctionFccR.cn1, DBFunctionFccR.cmd1, DBFunctionFccR.dr1, ServerData.DBPath, _
                                                                                                            "AccessInfo", Wh, "3") = False Then
                                    End
                                End If

                                ' Rows still older than the cutoff after the first delete are
                                ' retried once per remaining row.
                                If DBFunctionFccR.RecordCountGet(DBFunctionFccR.cn1, DBFunctionFccR.cmd1, DBFunctionFccR.dr1, ServerData.DBPath, _
                                                                                                    "AccessInfo", Wh, _
                                                                                                    LogCount, "4") = False Then
                                    End
                                End If

                                If LogCount > 0 Then
                                    For CheckCount = 1 To LogCount
                                        If DBFunctionFccR.RecordDelete(DBFunctionFccR.cn1, DBFunctionFccR.cmd1, DBFunctionFccR.dr1, ServerData.DBPath, _
                                                                                                      "AccessInfo", Wh, "5") = False Then
                                            End
                                        End If
                                    Next CheckCount
                                End If
                            End If
                            If DBFunctionFccR.DBClose(DBFunctionFccR.cn1, "6") = False Then End

                            ' After a purge, compaction runs even if no row was old enough.
                            CompactDB("6")

                            RegAccess7.SetReg(ServerData.RegKey, ServerData.RegCleanUpworking, "0")
                        End If

                        ' Marks this hour as done, so the other wakes in the same hour skip the
                        ' purge.
                        PurgeDone = True
                    End If
                Else
                    ' Leaving the hour or day clears the mark, so the next matching hour runs
                    ' again.
                    PurgeDone = False
                End If
            Else
                PurgeDone = False
            End If

            ' Five minutes.
            Call System.Threading.Thread.Sleep(300000)        ' 1000 = 1sec
        Loop

    End Sub

    ''' <summary>
    ''' Copies the current row of reader 1 or 2 into LogFmt. It relies on AccessInfo's column order
    ''' 0 to 17, with Rno at 17. Any other Sw leaves dr Nothing.
    ''' </summary>
    Private Sub RecordDataGet(ByRef LogFmt As RetrieverData.LogFmt_STR, ByVal Sw As Integer)

        Dim dr As System.Data.OleDb.OleDbDataReader

        Select Case Sw
            Case 1
                dr = DBFunctionFccR.dr1
            Case 2
                dr = DBFunctionFccR.dr2
        End Select

        With LogFmt
            ' Text columns that are NULL become "". SQLDel treats "" as "do not compare".
            If dr.IsDBNull(0) = False Then
                .Kind = dr.GetString(0)
            Else
                .Kind = ""
            End If
            ' Date, number and boolean columns are read without a NULL check and throw if NULL.
            ' OparationDate is not filled.
            .CreateDate = dr.GetDateTime(1)
            .UpdateDate = dr.GetDateTime(2)
            .DeleteDate = dr.GetDateTime(3)
            If dr.IsDBNull(4) = False Then
                .DriveName = dr.GetString(4)
            Else
                .DriveName = ""
            End If
            If dr.IsDBNull(5) = False Then
                .VolLabel = dr.GetString(5)
            Else
                .VolLabel = ""
            End If
            If dr.IsDBNull(6) = False Then
                .FileSystem = dr.GetString(6)
            Else
                .FileSystem = ""
            End If
            If dr.IsDBNull(7) = False Then
                .SerialNo = dr.GetString(7)
            Else
                .SerialNo = ""
            End If
            If dr.IsDBNull(8) = False Then
                .FileName = dr.GetString(8)
            Else
                .FileName = ""
            End If
            .FileSize = dr.GetInt32(9)
            If dr.IsDBNull(10) = False Then
                .UserName = dr.GetString(10)
            Else
                .UserName = ""
            End If
            If dr.IsDBNull(11) = False Then
                .MachineName = dr.GetString(11)
            Else
                .MachineName = ""
            End If
            .IR = dr.GetInt32(12)
            .DR = dr.GetDateTime(13)
            .BR = dr.GetBoolean(14)
            If dr.IsDBNull(15) = False Then
                .SR1 = dr.GetString(15)
            Else
                .SR1 = ""
            End If
            If dr.IsDBNull(16) = False Then
                .SR2 = dr.GetString(16)
            Else
                .SR2 = ""
            End If
            .Rno = dr.GetInt32(17)
        End With
    End Sub

    ''' <summary>
    ''' The same match as SQLDel, restricted to Kind 'C'.
    ''' </summary>
    Private Sub SQLDel1(ByVal LogData As RetrieverData.LogFmt_STR, ByRef Wh As String)
        Wh = "Kind = 'C' AND "
        SQLDel(LogData, Wh)
    End Sub

    ''' <summary>
    ''' The same match as SQLDel, restricted to Kind 'M'.
    ''' </summary>
    Private Sub SQLDel2(ByVal LogData As RetrieverData.LogFmt_STR, ByRef Wh As String)
        Wh = "Kind = 'M' AND "
        SQLDel(LogData, Wh)
    End Sub

    ''' <summary>
    ''' Builds a WHERE text matching rows identical to LogData, to the second. Empty file, drive,
    ''' volume and file system names add no clause, so those columns then match anything, including
    ''' NULL. SerialNo, DeleteDate and the IR/DR/BR/SR fields are never compared.
    ''' </summary>
    Private Sub SQLDel(ByVal LogData As RetrieverData.LogFmt_STR, ByRef Wh As String)
        ' Make data retriev SQL 
        If LogData.FileName <> "" Then
            ' Single quotes are doubled so they stay inside the Jet string literal.
            Wh = Wh & "FileName = '" & LogData.FileName.Replace("'", "''") & "' AND "
        End If
        ' ToString drops fractions of a second, so a one-second window is used instead of
        ' equality. For example, 10:15:30.4 is matched by ">= 10:15:30 AND < 10:15:31".
        Wh = Wh & "CreateDate >= #" & LogData.CreateDate.ToString("yyyy/MM/dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "# AND "
        Wh = Wh & "CreateDate < #" & LogData.CreateDate.AddSeconds(1).ToString("yyyy/MM/dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "# AND "

        Wh = Wh & "UpdateDate >= #" & LogData.UpdateDate.ToString("yyyy/MM/dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "# AND "
        Wh = Wh & "UpdateDate < #" & LogData.UpdateDate.AddSeconds(1).ToString("yyyy/MM/dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "# AND "

        If LogData.DriveName <> "" Then
            Wh = Wh & "DriveName = '" & LogData.DriveName.Replace("'", "''") & "' AND "
        End If
        If LogData.VolLabel <> "" Then
            Wh = Wh & "VolLabel = '" & LogData.VolLabel.Replace("'", "''") & "' AND "
        End If
        If LogData.FileSystem <> "" Then
            Wh = Wh & "FileSystem = '" & LogData.FileSystem.Replace("'", "''") & "' AND "
        End If

        Wh = Wh & "FileSize = " & LogData.FileSize.ToString & " AND "
        ' UserName and MachineName are always compared. An empty value therefore matches only a
        ' stored empty string, not NULL. MachineName is last, so the text does not end in AND.
        Wh = Wh & "UserName = '" & LogData.UserName.Replace("'", "''") & "' AND "
        Wh = Wh & "MachineName = '" & LogData.MachineName.Replace("'", "''") & "'"
    End Sub

    ''' <summary>
    ''' Compacts the database into a temporary file, then copies it back over the original. Every
    ''' error is swallowed and the result is always True.
    ''' </summary>
    Private Function CompactDB(ByVal Sno As String) As Boolean
        Dim JetEng As JRO.JetEngine
        Dim DBPath As String
        Dim DBTmpPath As String
        Dim DBConnection As String
        Dim DBTmpConnection As String

        JetEng = New JRO.JetEngineClass()
        CompactDB = True

        Try
            ' Make Path avairable to use Compact func
            DBPath = ServerData.DBPath & "\fccDatabase.fcc"
            DBTmpPath = ServerData.DBPath & "\Compact_fccDatabase.fcc"

            DBConnection = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password='YOUR_DB_PASSWORD';Data Source=" & DBPath
            DBTmpConnection = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password='YOUR_DB_PASSWORD';Data Source=" & DBTmpPath

            ' CompactDatabase fails if the destination already exists, so any leftover from an
            ' earlier run is removed first.
            System.IO.File.Delete(DBTmpPath)
            JetEng.CompactDatabase(DBConnection, DBTmpConnection)

            ' The original is overwritten only after the compaction has succeeded. If compaction
            ' fails, the original is left as it was.
            System.IO.File.Copy(DBTmpPath, DBPath, True)
            System.IO.File.Delete(DBTmpPath)
        Catch ex As Exception

        End Try

    End Function
End Module
