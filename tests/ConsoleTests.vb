Public Class ConsoleTests
    Sub New()
        Prepare()
    End Sub

    ' C2, C3, C6: the site comes from IIS, its W3C log is summed per day, and the day log is written.
    <Fact>
    Sub AnalyzesTheSitesLogs()
        File.WriteAllText(Path.Combine(W3SVC1, "ex261201.log"), "#Fields: date time c-ip sc-bytes" & vbCrLf & "2026-12-01 10:00:00 1.2.3.4 1048576" & vbCrLf & "2026-12-01 11:00:00 1.2.3.4 1048576" & vbCrLf)
        Dim output As String = RunConsole()
        Assert.Contains("Evaluation:30 days left.", output)
        Assert.Contains("Found 2  MB", output)
        Assert.Equal(2.0, CDbl(Sql("select TotalBandWidth from T_Daily_BandWidth where domainID='W3SVC1' and logDate='2026-12-01 00:00:00'")))
        Assert.Equal(1L, CLng(Sql("select count(*) from T_domains where domainName='Default Web Site'")))
        Assert.Contains("Default Web Site", File.ReadAllText(Path.Combine(Base, "domains.xml")))
        Assert.Contains("Found 2  MB", File.ReadAllText(Path.Combine(Base, "logs/LBW" & Date.Now.ToString("MMddyy") & ".log")))
    End Sub
End Class
