' Turns a site's web server logs into per-day and per-month traffic totals in an OLE DB database,
' then acts on sites that go over their limit. ProcessLogs builds a Log Parser command for the
' site's log format and runs it to write a per-day XML summary. It reads the site's settings from
' T_domains and passes each day to the check, insert and update helpers for the daily and monthly
' tables. Those helpers open connections from the module-level connection string, which
' ProcessLogs sets first, so they must run after it. checkDomainAction then gets the current
' billing cycle's usage from CheckTrafficLimit and mails, stops the site, or both.
Imports System.Data.OleDb
Imports System.IO

Module LogParser
    ''' <summary>
    ''' Set at the start of each ProcessLogs call from the ConnectionString key, with $$PATH$$
    ''' replaced by the application folder. insertToDb, UpdateDb, the monthly helpers, both Check
    ''' functions and CheckTrafficLimit each open their own connection from it.
    ''' </summary>
    Public strConnString As String
    ''' <summary>
    ''' Runs Log Parser over one site's logs, adds the per-day totals to the daily and monthly
    ''' tables, optionally deletes old logs, and then applies the traffic limit. On an unknown
    ''' format, a Log Parser failure or an unreadable result it returns before any database change.
    ''' When a day's total can't be stored it puts the checkpoint back and returns, so that the next
    ''' run reads those entries again.
    ''' </summary>
    Public Function ProcessLogs(ByVal strId As String, ByVal strDomainName As String, ByVal strPath As String, ByVal LogFormat As String) As System.Data.DataTable
        strConnString = common.readKey("ConnectionString")
        strConnString = Replace(strConnString, "$$PATH$$", AppDomain.CurrentDomain.BaseDirectory)
        Dim dt As New DataTable
        Dim oResultDS As New DataSet
        Dim i As Integer
        Dim shellScript As String
        ' Base folder of the program; the per-site XML output goes in its xml subfolder and the
        ' checkpoint files in lpc.
        Dim appPath As String = AppDomain.CurrentDomain.BaseDirectory
        common.WriteLog("Directory: " & strPath)
        If Directory.Exists(strPath) Then

            ' Each branch sums that format's bytes-sent field per calendar day into xml\<name
            ' without spaces>.xml, reading only files that match in*.log, nc*.log or ex*.log
            ' inside strPath. A site named "My Site" in W3C format gets xml\MySite.xml and
            ' lpc\W3CMySite.lpc. Because the checkpoint name carries the format, switching a
            ' site's format starts from a separate checkpoint.
            Select Case LogFormat
                Case "Microsoft IIS Log File Format"
                    shellScript = "logparser ""select " & _
                        " TO_DATE(date) as oDateTime,sum(BytesSent) as totalBytes into '" & appPath & "xml\" & _
                        strDomainName.Replace(" ", "") & ".xml' " & _
                        "from '" & strPath & _
                        "\in*.log' group by oDateTime""" & _
                        " -i:IIS -o:XML -iCheckPoint:" & """" & appPath & "lpc\IIS" & strDomainName.Replace(" ", "") & ".lpc"""
                Case "NCSA Common Log File Format"
                    shellScript = "logparser ""select " & _
                        " TO_DATE(DateTime) as oDateTime,sum(BytesSent) as totalBytes into '" & appPath & "xml\" & _
                        strDomainName.Replace(" ", "") & ".xml' " & _
                        "from '" & strPath & _
                        "\nc*.log' group by oDateTime""" & _
                        " -i:NCSA -o:XML -iCheckPoint:" & """" & appPath & "lpc\NCSA" & strDomainName.Replace(" ", "") & ".lpc"""
                Case "W3C Extended Log File Format"
                    shellScript = "logparser ""select " & _
                        " TO_DATE(date) as oDateTime,sum(sc-bytes) as totalBytes into '" & appPath & "xml\" & _
                        strDomainName.Replace(" ", "") & ".xml' " & _
                        "from '" & strPath & _
                        "\ex*.log' group by oDateTime""" & _
                        " -i:IISW3C -o:XML -iCheckPoint:" & """" & appPath & "lpc\W3C" & strDomainName.Replace(" ", "") & ".lpc"""
                ' Leaves before Log Parser runs and before any database work.
                Case Else
                    common.WriteLog("Unknown logfile format. Exiting function.")
                    Exit Function
            End Select
            ' The checkpoint file as this run finds it: the quoted path after -iCheckPoint:.
            Dim checkPoint As String = Split(shellScript, "-iCheckPoint:")(1).Trim(""""c)
            ' Copy of the checkpoint as it stood before Log Parser moves it forward; Nothing means
            ' no checkpoint existed, so undoing deletes the file instead of rewriting it.
            Dim oldCheckPoint() As Byte = Nothing
            If File.Exists(checkPoint) Then oldCheckPoint = File.ReadAllBytes(checkPoint)
            Try
                ' Blocks until Log Parser exits, with its window hidden. With -iCheckPoint it
                ' reads only entries added since the position stored in the checkpoint, and then
                ' records the new position.
                Shell(shellScript, AppWinStyle.Hide, True)
            Catch ex As Exception
                common.WriteLog(ex.Message)
                Exit Function
            End Try

            Try
                ' A run with no new entries can leave no readable file; ReadXml then throws, and
                ' that is treated as nothing to store.
                oResultDS.ReadXml(appPath & "xml\" & strDomainName.Replace(" ", "") & ".xml")
            Catch ex As Exception
                common.WriteLog(ex.Message)
                common.WriteLog("Maybe no data found for this run? -Exiting function")
                Exit Function
            End Try
            ' The second table inferred from the XML holds one row per day, with the oDateTime and
            ' totalBytes columns named in the query.
            dt = oResultDS.Tables(1)

            Dim logDeleteDays As Integer
            Dim EnableTrafficLimit As Integer
            Dim TrafficLimit As Double
            Dim TrafficAction As Integer
            Dim BillingCycleDay As Integer
            Dim logDate As DateTime
            Dim TotalBandWidth As Double

            Dim dt1 As New DataTable
            Dim db As New database
            Dim sqlstr As String
            ' Apostrophes are doubled so a name containing one stays inside the SQL string
            ' literal.
            sqlstr = "select logDeleteDays,EnableTrafficLimit,TrafficLimit,TrafficAction,BillingCycleDay from T_domains " & _
                " where domainID='" & Replace(strId, "'", "''") & "' AND domainName='" & Replace(strDomainName, "'", "''") & "'"
            db.open()
            db.Fill(sqlstr, dt1)
            logDeleteDays = db.ExecuteScalar(sqlstr)
            db.Close()

            ' Rows(0) needs the T_domains row that insertDomain creates for this ID and name; with
            ' no row this throws.
            With dt1.Rows(0)
                logDeleteDays = .Item("logDeleteDays")
                EnableTrafficLimit = .Item("EnableTrafficLimit")
                TrafficLimit = .Item("TrafficLimit")
                TrafficAction = .Item("TrafficAction")
                BillingCycleDay = .Item("BillingCycleDay")

            End With
            Dim intLogMonth As Integer
            For i = 0 To dt.Rows.Count - 1
                Try
                    ' A null or unconvertible date throws on assignment, and 1 January 1900 then
                    ' marks the row to be skipped.
                    logDate = dt.Rows(i).Item("oDateTime")
                Catch ex As Exception
                    logDate = #1/1/1900#
                End Try
                If Not IsDate(logDate) Then
                    logDate = #1/1/1900#
                End If
                Try
                    ' Bytes to megabytes: 5242880 bytes gives 5 MB, and 1572864 bytes gives 1.5
                    ' MB.
                    TotalBandWidth = dt.Rows(i).Item("totalBytes") / 1048576
                Catch ex As Exception
                    ' -1 marks a missing or non-numeric total; the row is stored only when neither
                    ' marker is set.
                    TotalBandWidth = -1
                End Try
                If Not TotalBandWidth = -1 And Not logDate = #1/1/1900# Then


                    intLogMonth = logDate.Month
                    Try
                        ' The daily table keeps one row per site and day: a count of 0 inserts,
                        ' any other count adds to the stored total. If the count query itself
                        ' fails, CheckDailyDb logs and returns 0, so an insert is tried.
                        If CheckDailyDb(strId, strDomainName, TotalBandWidth, logDate) = 0 Then
                            common.WriteLog("Found " & TotalBandWidth & "  MB  (for date " & logDate & "). Inserting data to DB")
                            insertToDb(strId, strDomainName, TotalBandWidth, logDate)
                        Else
                            common.WriteLog("Record found in DB. Appending " & TotalBandWidth & "  MB to the record.(for date " & logDate & ")")
                            UpdateDb(strId, strDomainName, TotalBandWidth, logDate)

                        End If
                        ' Same pattern per calendar month: the first day seen in a month creates
                        ' the row and later days add to it. For example, 3 MB on the 2nd and 4 MB
                        ' on the 20th leave one monthly row holding 7 MB.
                        If CheckMonthlyDb(strId, strDomainName, TotalBandWidth, logDate) = 0 Then
                            insertMonthlyDATA(strId, strDomainName, TotalBandWidth, logDate)
                        Else
                            UpdateMonthlyDATA(strId, strDomainName, TotalBandWidth, logDate)
                        End If
                    Catch ex As Exception
                        common.WriteLog(ex.Message)
                        ' Leaving here also skips the XML cleanup at the end of the function.
                        If oldCheckPoint Is Nothing Then File.Delete(checkPoint) Else File.WriteAllBytes(checkPoint, oldCheckPoint)
                        Exit Function
                    End Try
                End If

            Next
            ' Deletion needs the folder to exist, EnableDelete set to true in any letter case, and
            ' a nonzero logDeleteDays from the site's row. It happens only after every day of this
            ' run has been stored.
            If Directory.Exists(strPath) And _
            common.readKey("EnableDelete").ToString.ToLower = "true" And _
            Not logDeleteDays = 0 Then
                common.WriteLog("Start delete old log files (" & logDeleteDays & " days selected)...")
                common.DeleteOldLogFiles(strPath, logDeleteDays)
                common.WriteLog("End of deleting old log files.")
            Else
                common.WriteLog("Not deleting old logfiles because its not configured to delete old log files")
            End If
            ' Runs after this run's days are stored, so the billing-cycle sum already includes
            ' them.
            checkDomainAction(strId, strDomainName, EnableTrafficLimit, TrafficLimit, TrafficAction, BillingCycleDay)
        Else
            common.WriteLog("Log directory not found!")
        End If
        'delete old xml file
        Try
            ' Reached on every path that does not return early, including a missing log folder; a
            ' failed delete is ignored.
            System.IO.File.Delete(AppDomain.CurrentDomain.BaseDirectory & "xml\" & strDomainName.Replace(" ", "") & ".xml")
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Adds one daily row. OleDb binds parameters by position, not by name, so the Add calls must
    ''' follow the order of the placeholders in the SQL. Errors are logged and rethrown so that
    ''' ProcessLogs can restore the checkpoint.
    ''' </summary>
    Private Sub insertToDb( _
        ByVal domainID As String, _
        ByVal domainName As String, _
        ByVal TotalBandWidth As Double, ByVal logDate As DateTime)
        Dim sqlcon As New OleDbConnection(strConnString)
        Dim sqlstr As String
        sqlstr = "insert into T_Daily_BandWidth(domainID,domainName,TotalBandWidth,logDate) " & _
            "values  (@domainID,@domainName,@TotalBandWidth,@logDate) "
        Try
            sqlcon.Open()
            Dim sqlcmd As New OleDbCommand(sqlstr, sqlcon)
            With sqlcmd.Parameters
                .Add("@domainID", domainID)
                .Add("@domainName", domainName)
                .Add("@TotalBandWidth", TotalBandWidth)
                .Add("@logDate", logDate)
            End With
            sqlcmd.ExecuteNonQuery()
        Catch ex As Exception
            common.WriteLog(ex.Message)
            Throw
        Finally
            sqlcon.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Adds the new megabytes to the stored day's total rather than replacing it, so successive
    ''' runs over new entries accumulate. Parameters are added in placeholder order: amount, date,
    ''' ID, name.
    ''' </summary>
    Private Sub UpdateDb( _
        ByVal domainID As String, _
        ByVal domainName As String, _
        ByVal TotalBandWidth As Double, ByVal logDate As DateTime)
        Dim sqlcon As New OleDbConnection(strConnString)
        Dim sqlstr As String
        sqlstr = "update T_Daily_BandWidth set TotalBandWidth=TotalBandWidth+@TotalBandWidth " & _
            "WHERE  logDate=@logDate " & _
            "AND domainID=@domainID " & _
            "AND domainName=@domainName"
        Try
            sqlcon.Open()
            Dim sqlcmd As New OleDbCommand(sqlstr, sqlcon)
            With sqlcmd.Parameters
                .Add("@TotalBandWidth", TotalBandWidth)
                .Add("@logDate", logDate)
                .Add("@domainID", domainID)
                .Add("@domainName", domainName)
            End With
            sqlcmd.ExecuteNonQuery()
        Catch ex As Exception
            common.WriteLog(ex.Message)
            Throw
        Finally
            sqlcon.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Creates a month's row dated with the first day that reached it. Later lookups use
    ''' datediff('m'), so any date in that month and year finds this row.
    ''' </summary>
    Private Sub insertMonthlyDATA( _
        ByVal domainID As String, _
        ByVal domainName As String, _
        ByVal TotalBandWidth As Double, ByVal logDate As DateTime)
        Dim sqlcon As New OleDbConnection(strConnString)
        Dim sqlstr As String
        sqlstr = "insert into T_Monthly_BandWidth(domainID,domainName,TotalBandWidth,logDate) " & _
            "values  (@domainID,@domainName,@TotalBandWidth,@logDate) "
        Try
            sqlcon.Open()
            Dim sqlcmd As New OleDbCommand(sqlstr, sqlcon)
            With sqlcmd.Parameters
                .Add("@domainID", domainID)
                .Add("@domainName", domainName)
                .Add("@TotalBandWidth", TotalBandWidth)
                .Add("@logDate", logDate)
            End With
            sqlcmd.ExecuteNonQuery()
        Catch ex As Exception
            common.WriteLog(ex.Message)
            Throw
        Finally
            sqlcon.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Jet's datediff('m', a, b) = 0 holds when both dates fall in the same calendar month of the
    ''' same year. So 5 March and 28 March update one row, while 5 March of the following year does
    ''' not. Errors are rethrown like the other writers.
    ''' </summary>
    Private Sub UpdateMonthlyDATA( _
        ByVal domainID As String, _
        ByVal domainName As String, _
        ByVal TotalBandWidth As Double, ByVal logDate As DateTime)
        Dim sqlcon As New OleDbConnection(strConnString)
        Dim sqlstr As String
        sqlstr = "update T_Monthly_BandWidth set TotalBandWidth=TotalBandWidth+@TotalBandWidth " & _
            "WHERE  datediff('m',@logDate,logDate)=0 " & _
            "AND domainID=@domainID " & _
            "AND domainName=@domainName"
        Try
            sqlcon.Open()
            Dim sqlcmd As New OleDbCommand(sqlstr, sqlcon)
            With sqlcmd.Parameters
                .Add("@TotalBandWidth", TotalBandWidth)
                .Add("@logDate", logDate)
                .Add("@domainID", domainID)
                .Add("@domainName", domainName)
            End With
            sqlcmd.ExecuteNonQuery()
        Catch ex As Exception
            common.WriteLog(ex.Message)
            Throw
        Finally
            sqlcon.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Counts daily rows for the site on the same calendar day via datediff('d'). A failed query is
    ''' only logged, and the function then returns 0.
    ''' </summary>
    Private Function CheckDailyDb( _
        ByVal domainID As String, _
        ByVal domainName As String, _
        ByVal TotalBandWidth As Double, ByVal logDate As DateTime) As Integer
        Dim rowCount As Integer = 0
        Dim sqlcon As New OleDbConnection(strConnString)
        Dim sqlstr As String
        sqlstr = "select count(*) as totalRecords from T_Daily_BandWidth " & _
            "where  datediff('d',@logDate,logDate)=0 " & _
            "AND domainName=@domainName " & _
            "AND domainID=@domainID"
        Try
            sqlcon.Open()
            Dim sqlcmd As New OleDbCommand(sqlstr, sqlcon)
            With sqlcmd.Parameters
                .Add("@logDate", logDate)
                .Add("@domainName", domainName)
                .Add("@domainID", domainID)
            End With
            rowCount = sqlcmd.ExecuteScalar
        Catch ex As Exception
            common.WriteLog(ex.Message)
        Finally
            sqlcon.Close()
        End Try
        Return rowCount
    End Function
    ''' <summary>
    ''' Counts monthly rows for the site in the same calendar month and year; a failed query is
    ''' logged and yields 0.
    ''' </summary>
    Private Function CheckMonthlyDb( _
        ByVal domainID As String, _
        ByVal domainName As String, _
        ByVal TotalBandWidth As Double, ByVal logDate As DateTime) As Integer
        Dim rowCount As Integer = 0
        Dim sqlcon As New OleDbConnection(strConnString)
        Dim sqlstr As String
        sqlstr = "select count(*) as totalRecords from T_Monthly_BandWidth " & _
            "where  datediff('m',@logDate,logDate)=0 " & _
            "AND domainName=@domainName " & _
            "AND domainID=@domainID"
        Try
            sqlcon.Open()
            Dim sqlcmd As New OleDbCommand(sqlstr, sqlcon)
            With sqlcmd.Parameters
                .Add("@logDate", logDate)
                .Add("@domainName", domainName)
                .Add("@domainID", domainID)
            End With
            rowCount = sqlcmd.ExecuteScalar
        Catch ex As Exception
            common.WriteLog(ex.Message)
        Finally
            sqlcon.Close()
        End Try
        Return rowCount
    End Function
    ''' <summary>
    ''' Registers a site in T_domains with the configured defaults, but only when no row exists for
    ''' that ID and name. Values already edited in the table therefore survive later runs.
    ''' </summary>
    Public Sub insertDomain(ByVal domainID As String, ByVal domainName As String)
        Dim db As New database
        Dim sqlstr As String
        Dim rowCount As Integer = 0
        Dim logDeleteDays As Integer = common.readKey("logDeleteDays")
        Dim DefaultTrafficLimit As Double = common.readKey("DefaultTrafficLimit")
        Dim DefaultTrafficAction As Integer = common.readKey("DefaultTrafficAction")
        Dim DefaultEnableTrafficLimit As Integer = common.readKey("DefaultEnableTrafficLimit")
        Dim DefaultBillingCycleDay As Integer = common.readKey("DefaultBillingCycleDay")
        sqlstr = "select count(*) as totalRecords from T_domains " & _
                    "where domainID='" & Replace(domainID, "'", "''") & "' and domainName='" & Replace(domainName, "'", "''") & "'"
        db.open()
        rowCount = db.ExecuteScalar(sqlstr)
        db.Close()
        ' Only a missing row leads to an insert; an existing one is left as it is.
        If rowCount = 0 Then

            sqlstr = "insert into T_domains(domainID,domainName,logDeleteDays,EnableTrafficLimit,TrafficLimit,TrafficAction,BillingCycleDay)"
            ' The limit is written with a point, whatever the culture's decimal separator.
            sqlstr &= " values('" & Replace(domainID, "'", "''") & "','" & Replace(domainName, "'", "''") & "'," & logDeleteDays _
                & "," & DefaultEnableTrafficLimit & "," & DefaultTrafficLimit.ToString(Globalization.CultureInfo.InvariantCulture) & "," & _
                DefaultTrafficAction & "," & DefaultBillingCycleDay & ")"
            db.open()
            db.ExecuteNonQuery(sqlstr)
            db.Close()
        End If
    End Sub
    ''' <summary>
    ''' Works out the current billing cycle from BillingCycleDay and today's date, gets the cycle's
    ''' usage from CheckTrafficLimit, and acts only when that usage is above the limit.
    ''' </summary>
    Public Function checkDomainAction( _
    ByVal domainID As String, _
    ByVal domainName As String, _
    ByVal EnableTrafficLimit As Integer, _
    ByVal TrafficLimit As Double, ByVal TrafficAction As Integer, ByVal BillingCycleDay As Integer)
        Dim startDate, endDate As DateTime
        Dim TotalConsumedTraffic As Double
        Dim lastMonth As DateTime
        ' On 20 March with BillingCycleDay 15, the cycle runs from 15 to 20 March; on 10 March it
        ' starts at 15 February. With BillingCycleDay 31 on 10 March, Math.Min clamps the start to
        ' the last day of February.
        If Date.Now.Day >= BillingCycleDay Then
            startDate = New DateTime(Date.Now.Year, Date.Now.Month, BillingCycleDay)
            endDate = New DateTime(Date.Now.Year, Date.Now.Month, Date.Now.Day)
        Else
            lastMonth = Date.Now.AddMonths(-1)
            startDate = New DateTime(lastMonth.Year, lastMonth.Month, Math.Min(BillingCycleDay, Date.DaysInMonth(lastMonth.Year, lastMonth.Month)))
            endDate = New DateTime(Date.Now.Year, Date.Now.Month, Date.Now.Day)
        End If
        ' Only the value 1 enables checking; any other value returns before any mail or site
        ' change.
        If EnableTrafficLimit = 1 Then
            common.WriteLog("Traffic limit enabled. Start checking limits...")
            TotalConsumedTraffic = CheckTrafficLimit(domainID, domainName, TrafficLimit, startDate, endDate)
        Else
            common.WriteLog("Traffic limit disabled.")
            Exit Function
        End If
        Dim msg As String
        Dim fromEmail, subject As String
        ' Fills the NotificationText template: $$traffic_limit$$ gets the limit as configured and
        ' $$traffic$$ the usage rounded to two decimals.
        msg = common.readKey("NotificationText").Replace( _
        "$$domain_name$$", domainName).Replace("$$traffic_limit$$", TrafficLimit) _
        .Replace("$$traffic$$", FormatNumber(TotalConsumedTraffic, 2)).ToString
        fromEmail = common.readKey("AdminEmail")
        subject = "LivebandWidth notification of problem domain (" & domainName & ")"
        ' CheckTrafficLimit returns 0 unless usage exceeds the limit, so any positive value means
        ' the limit was passed.
        If TotalConsumedTraffic > 0 Then
            ' Action 0 mails only, 1 stops the site without mail, and 2 mails and then stops the
            ' site; any other value does nothing. Mail goes from AdminEmail to AdminEmail, with
            ' line breaks turned into <BR> for an HTML body.
            Select Case TrafficAction
                Case 0   'Notify only
                    msg &= vbCrLf & "Action taken: Notify only"
                    common.WriteLog("Action taken: Notify only. Sending email...")
                    ' EnableNotify must equal "True" exactly; any other value skips the mail.
                    If Not common.readKey("EnableNotify") = "True" Then Exit Function
                    Try
                        common.sendmail(fromEmail, fromEmail, subject, msg.Replace(vbCrLf, "<BR>").Replace(vbCr, "<BR>"), "", "")
                    Catch ex As Exception
                        common.WriteLog(ex.Message)
                    End Try
                Case 1       'Suspend
                    Try
                        ' A failure to stop the site is logged, and processing carries on.
                        iisCommon.StopWebSite(domainID)
                    Catch ex As Exception
                        common.WriteLog(ex.Message)
                    End Try
                    common.WriteLog("Limit exceeded! Stopping website")
                Case 2       'Both
                    msg &= vbCrLf & "Action taken: Both (Notify and stop)."
                    If common.readKey("EnableNotify") = "True" Then
                        Try
                            common.sendmail(fromEmail, fromEmail, subject, msg.Replace(vbCrLf, "<BR>").Replace(vbCr, "<BR>"), "", "")
                        Catch ex As Exception
                            common.WriteLog(ex.Message)
                        End Try
                    End If
                    common.WriteLog("Limit exceeded! Stopping website")
                    Try
                        iisCommon.StopWebSite(domainID)
                    Catch ex As Exception
                        common.WriteLog(ex.Message)
                    End Try
            End Select
        Else
            common.WriteLog("Traffic usage for current billing cycle is fine. Not taking any action.")
        End If


    End Function
    ''' <summary>
    ''' Sums the site's daily megabytes with logDate from startDate to endDate, both ends included
    ''' by BETWEEN. It returns the sum only when it exceeds TrafficLimit: with a limit of 500, 620
    ''' MB stored returns 620 and 480 MB returns 0. No matching rows give NULL, which counts as 0.
    ''' </summary>
    Private Function CheckTrafficLimit(ByVal domainID As String, _
        ByVal domainName As String, ByVal TrafficLimit As Double, _
        ByVal startDate As DateTime, ByVal endDate As DateTime) As Double
        Dim totalUsage As Object
        Dim sqlcon As New OleDbConnection(strConnString)
        Dim sqlstr As String
        sqlstr = _
        "select sum(TotalBandWidth) as TotalBandWidth from T_Daily_BandWidth where  " & _
        " domainName=@domainName " & _
        "AND domainID=@domainID"
        sqlstr &= " AND logDate BETWEEN @startDate AND @endDate"
        Try
            sqlcon.Open()
            Dim sqlcmd As New OleDbCommand(sqlstr, sqlcon)
            With sqlcmd.Parameters
                .Add("@domainName", domainName)
                .Add("@domainID", domainID)
                .Add("@startDate", startDate)
                .Add("@endDate", endDate)
            End With
            totalUsage = sqlcmd.ExecuteScalar
        Catch ex As Exception
            common.WriteLog(ex.Message)
        Finally
            sqlcon.Close()
        End Try
        If IsDBNull(totalUsage) Then totalUsage = 0

        If totalUsage > TrafficLimit Then
            Return totalUsage
        Else
            Return 0
        End If

    End Function

End Module
