''' <summary>
''' Console entry point that checks the evaluation status, loads the list of sites from the IIS
''' metabase and processes each site's logs in turn. Main fills the module-level domainsDt and then
''' calls DOProcess. For every row, DOProcess first makes sure the site has a T_domains row and then
''' runs ProcessLogs for it. Any command-line argument makes the program wait for a key press at the
''' end.
''' </summary>
Module StartupModule
    Dim domainsDt As New DataTable
    Dim waitFlag As Boolean = False
    Sub Main(ByVal CmdArgs() As String)
        common.WriteLog("Loading data. Please wait...")
        If CmdArgs.Length > 0 Then waitFlag = True
        'Check evaluation
        Dim strResult As String = common.checkEvaluation
        Select Case strResult
            Case "OK"
            Case "BAD"
                common.WriteLog("Evaluation expired. Please register the software.")
                Exit Sub
            Case Else
                'The format is x-y; the second part is the number of days used
                Dim intret As Int32
                Dim strarr() As String = Split(strResult, "-")
                intret = strarr(1)
                common.WriteLog("Evaluation:" & (30 - intret) & " days left.")
        End Select
        Dim obj As New iisMetaBase
        Dim ds As DataSet
        ds = obj.getSitesInfo

        ' DOProcess reads the domainID, domainName, LogDir and LogFormat columns from this table.
        domainsDt = ds.Tables(0)
        DOProcess()
    End Sub
    Private Sub DOProcess()
        Dim rowCount As Integer = domainsDt.Rows.Count
        Dim i As Integer
        ' With no sites, this returns at once and also skips the closing pause.
        If rowCount = 0 Then Exit Sub
        Dim DomainID As String
        Dim domainName As String
        Dim DomainPath As String
        Dim LogFormat As String
        common.WriteLog("Start processing websites. " & rowCount & " sites found")
        For i = 0 To rowCount - 1
            ' Must run before ProcessLogs, which reads this site's limits and billing day from
            ' T_domains.
            LogParser.insertDomain(domainsDt.Rows(i)("domainID"), domainsDt.Rows(i)("domainName"))
            domainName = domainsDt.Rows(i)("domainName")
            DomainID = domainsDt.Rows(i)("domainID")
            DomainPath = domainsDt.Rows(i)("LogDir")
            LogFormat = domainsDt.Rows(i)("LogFormat")
            common.WriteLog("Start processing website: " & domainName)
            LogParser.ProcessLogs(DomainID, domainName, DomainPath, LogFormat)
            common.WriteLog("End processing website: " & domainName)
            common.WriteLog("----------------------------------------------")
        Next
        If waitFlag Then
            Console.WriteLine("Done!")
            Console.WriteLine("Press any key to close this windows...")
            Console.ReadKey()
        End If
    End Sub
End Module
