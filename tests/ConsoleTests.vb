Imports ConsoleLogParser = LiveBandWidthConsole.LogParser

Public Class ConsoleTests
    Sub New()
        Prepare()
        ' As ProcessLogs sets it, for the limit check called on its own.
        ConsoleLogParser.strConnString = Replace(common.readKey("ConnectionString"), "$$PATH$$", Base)
    End Sub

    Private Function LogFolder(ByVal site As Integer) As String
        Return Directory.CreateDirectory(Path.Combine(WinDir, "System32/LogFiles/W3SVC" & site)).FullName
    End Function

    Private Function MB(ByVal table As String, ByVal site As String, ByVal day As String) As Double
        Return CDbl(Sql("select TotalBandWidth from " & table & " where domainID='" & site & "' and logDate='" & day & " 00:00:00'"))
    End Function

    ' The site comes from IIS, its W3C log is summed per day, and the day log is written.
    <Fact>
    Sub AnalyzesTheSitesLogs()
        File.WriteAllText(Path.Combine(W3SVC1, "ex261201.log"), "#Fields: date time c-ip sc-bytes" & vbCrLf & "2026-12-01 10:00:00 1.2.3.4 1048576" & vbCrLf & "2026-12-01 11:00:00 1.2.3.4 1048576" & vbCrLf)
        Dim output As String = RunConsole()
        Assert.Contains("Evaluation:30 days left.", output)
        Assert.Contains("Found 2  MB", output)
        Assert.Equal(2.0, MB("T_Daily_BandWidth", "W3SVC1", "2026-12-01"))
        Assert.Equal(1L, CLng(Sql("select count(*) from T_domains where domainName='Default Web Site'")))
        Assert.Contains("Default Web Site", File.ReadAllText(Path.Combine(Base, "domains.xml")))
        Assert.Contains("Found 2  MB", File.ReadAllText(Path.Combine(Base, "logs/LBW" & Date.Now.ToString("MMddyy") & ".log")))
    End Sub

    ' An expired evaluation stops the analyzer before it reads the sites.
    <Fact>
    Sub ExpiredEvaluationStops()
        Install(Date.Today.AddDays(-31))
        Dim output As String = RunConsole()
        Assert.Contains("Evaluation expired. Please register the software.", output)
        Assert.DoesNotContain("Start processing", output)
    End Sub

    <Fact>
    Sub EvaluationAnswers()
        Install(Date.Today.AddDays(-12))
        Assert.Equal("EVAL-12", common.checkEvaluation())
        Install(Date.Today.AddDays(-30))
        Assert.Equal("BAD", common.checkEvaluation())
        ' The db folder changed on another day than the install date.
        Install(Date.Today.AddDays(-3))
        Directory.SetLastWriteTime(Path.Combine(Base, "db"), Date.Today)
        Assert.Equal("BAD", common.checkEvaluation())
        ' The placeholder that setup writes becomes today's date.
        SetRegistry(EvalKey, "volume", "14920101005896")
        Assert.Equal("EVAL-0", common.checkEvaluation())
        Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(EvalKey)
        Assert.Equal("BAD", common.checkEvaluation())
    End Sub

    ' In each log format: a second run adds nothing, a line added later adds only its bytes, days of
    ' one month add up in the monthly row, a total that can't be stored is read again by the next
    ' run; an unknown format and a missing folder are skipped.
    <Fact>
    Sub EachLogFormatIsSummedOnce()
        AddSite(2, "iis site", "Microsoft IIS Log File Format")
        AddSite(3, "ncsa site", "NCSA Common Log File Format")
        AddSite(4, "odbc site", "ODBC Logging")
        AddSite(5, "gone site", "W3C Extended Log File Format")
        LogFolder(4)
        File.WriteAllText(Path.Combine(W3SVC1, "ex261201.log"), "#Fields: date time sc-bytes cs-uri-stem" & vbCrLf & "2026-12-01 10:00:00 1048576 /" & vbCrLf & "#Fields: date sc-bytes" & vbCrLf & "2026-12-02 2097152" & vbCrLf)
        File.WriteAllText(Path.Combine(LogFolder(2), "in261201.log"), "1.2.3.4, -, 12/1/26, 10:00:00, W3SVC2, WEB, 5.6.7.8, 10, 100, 3145728, 200, 0, GET, /a.htm, -," & vbCrLf)
        Dim ncsa As String = Path.Combine(LogFolder(3), "nc261201.log")
        File.WriteAllText(ncsa, "1.2.3.4 - - [01/Dec/2026:10:00:00 +0100] ""GET / HTTP/1.1"" 200 4194304" & vbLf & "1.2.3.4 - - [01/Dec/2026:11:00:00 +0100] ""GET /x HTTP/1.1"" 304 -" & vbLf)
        Dim output As String = RunConsole()
        Assert.Equal(1.0, MB("T_Daily_BandWidth", "W3SVC1", "2026-12-01"))
        Assert.Equal(2.0, MB("T_Daily_BandWidth", "W3SVC1", "2026-12-02"))
        Assert.Equal(3.0, MB("T_Monthly_BandWidth", "W3SVC1", "2026-12-01"))
        Assert.Equal(3.0, MB("T_Daily_BandWidth", "W3SVC2", "2026-12-01"))
        Assert.Equal(4.0, MB("T_Daily_BandWidth", "W3SVC3", "2026-12-01"))
        Assert.Contains("Unknown logfile format", output)
        Assert.Contains("Log directory not found!", output)

        Assert.Contains("Maybe no data found for this run?", RunConsole())
        Assert.Equal(4.0, MB("T_Daily_BandWidth", "W3SVC3", "2026-12-01"))
        File.AppendAllText(ncsa, "1.2.3.4 - - [01/Dec/2026:12:00:00 +0100] ""GET / HTTP/1.1"" 200 1048576" & vbLf)
        Sql("create trigger refused before update on T_Daily_BandWidth begin select raise(abort, 'constraint failed'); end")
        Assert.Contains("constraint failed", RunConsole())
        Assert.Equal(4.0, MB("T_Daily_BandWidth", "W3SVC3", "2026-12-01"))
        Sql("drop trigger refused")
        File.AppendAllText(ncsa, "1.2.3.4 - - [01/Dec/2026:13:00:00 +0100] ""GET / HTTP/1.1"" 200 1048576" & vbLf)
        RunConsole()
        Assert.Equal(6.0, MB("T_Daily_BandWidth", "W3SVC3", "2026-12-01"))
        Assert.Equal(6.0, MB("T_Monthly_BandWidth", "W3SVC3", "2026-12-01"))
        Assert.Equal(1L, CLng(Sql("select count(*) from T_Daily_BandWidth where domainID='W3SVC3'")))
    End Sub

    ' Old logs go when EnableDelete is true in any case, not when the site keeps them 0 days.
    <Fact>
    Sub OldLogsDeletedWhenEnabled()
        SetKey("EnableDelete", "TRUE")
        LiveBandWidthConsole.LogParser.insertDomain("W3SVC1", "Default Web Site")
        Dim old As String = Path.Combine(W3SVC1, "ex261001.log")
        For Each days As Integer In {0, 30}
            Sql("update T_domains set logDeleteDays=" & days)
            File.WriteAllText(old, "")
            File.SetLastWriteTime(old, Date.Now.AddDays(-40))
            File.WriteAllText(Path.Combine(W3SVC1, "ex26120" & days Mod 9 & ".log"), "#Fields: date sc-bytes" & vbCrLf & "2026-12-01 1" & vbCrLf)
            ConsoleLogParser.ProcessLogs("W3SVC1", "Default Web Site", W3SVC1, "W3C Extended Log File Format")
            Assert.Equal(days = 0, File.Exists(old))
        Next
        Assert.True(File.Exists(Path.Combine(W3SVC1, "ex261203.log")))
    End Sub

    ' Over the limit (not at it) each action notifies, stops the site, or both; mail only with
    ' EnableNotify exactly "True", and as HTML where asked.
    <Fact>
    Sub TrafficLimitActions()
        Daily("W3SVC1", "Default Web Site", 600, Date.Today)
        Using smtp As New SmtpListener
            SetKey("EnableNotify", "true")
            ConsoleLogParser.checkDomainAction("W3SVC1", "Default Web Site", 1, 500, 0, 1)
            SetKey("EnableNotify", "True")
            ConsoleLogParser.checkDomainAction("W3SVC1", "Default Web Site", 1, 600, 2, 1)
            ConsoleLogParser.checkDomainAction("W3SVC1", "Default Web Site", 0, 500, 2, 1)
            Assert.Empty(smtp.Mails)
            Assert.Equal("2", Attribute("W3SVC/1", "ServerState"))
            ConsoleLogParser.checkDomainAction("W3SVC1", "Default Web Site", 1, 500, 1, 1)
            Assert.Equal("4", Attribute("W3SVC/1", "ServerState"))
            Assert.Equal("0", Attribute("W3SVC/1", "ServerAutoStart"))
            ConsoleLogParser.checkDomainAction("W3SVC1", "Default Web Site", 1, 500, 0, 1)
            SetKey("EnableHtmlEmail", "True")
            LiveBandWidthConsole.iisCommon.StartWebSite("W3SVC1")
            Assert.Equal("1", Attribute("W3SVC/1", "ServerAutoStart"))
            ConsoleLogParser.checkDomainAction("W3SVC1", "Default Web Site", 1, 500, 2, 1)
            WaitFor(Function() smtp.Mails.Count = 2)
            Assert.Contains("Default Web Site has used 600.00 MB of its 500 MB", smtp.Mails(0))
            Assert.Contains("Action taken: Notify only", smtp.Mails(0))
            Assert.Contains("text/plain", smtp.Mails(0))
            Assert.Contains("Action taken: Both", smtp.Mails(1))
            Assert.Contains("text/html", smtp.Mails(1))
            Assert.Equal("4", Attribute("W3SVC/1", "ServerState"))
        End Using
    End Sub

    ' The billing cycle starts on its day this month from that day on, else last month, clamped to
    ' a short month's end.
    <Fact>
    Sub BillingCycleStart()
        Dim today As Date = Date.Today
        Dim last As Date = today.AddMonths(-1)
        Dim cases As New List(Of Tuple(Of Integer, Date, Boolean)) From {
            Tuple.Create(today.Day, today, True), Tuple.Create(today.Day, today.AddDays(-1), False)}
        If today.Day < 28 Then cases.Add(Tuple.Create(today.Day + 1, New Date(last.Year, last.Month, today.Day + 1), True))
        If today.Day < 31 Then
            Dim clamped As New Date(last.Year, last.Month, Date.DaysInMonth(last.Year, last.Month))
            cases.Add(Tuple.Create(31, clamped, True))
            cases.Add(Tuple.Create(31, clamped.AddDays(-1), False))
        End If
        For Each c In cases
            Sql("delete from T_Daily_BandWidth")
            Daily("W3SVC1", "Default Web Site", 600, c.Item2)
            StartWebSite("W3SVC1")
            ConsoleLogParser.checkDomainAction("W3SVC1", "Default Web Site", 1, 500, 1, c.Item1)
            Assert.Equal(If(c.Item3, "4", "2"), Attribute("W3SVC/1", "ServerState"))
        Next
    End Sub
End Class
