Imports System.Web

Imports Microsoft.Win32
Imports Microsoft.VisualBasic.DateAndTime
Imports System.Data.OleDb
Imports System.IO
#Region "Site Information"
Public Class iisMetaBase
    Dim Servername As String = "localhost"
    Const WinDir As String = "%WinDir%"

    Dim domainDT As New DataTable
    Dim domainDS As New DataSet

    ''' <summary>
    ''' Returns one row per IIsWebServer child of W3SVC, and also writes the same data to
    ''' domains.xml.
    ''' </summary>
    Public Function getSitesInfo() As DataSet
        Return getSitesInfoFromReg("W3SVC", "IIsWebServer")

    End Function
    Private Function getSitesInfoFromReg(ByVal serviceName As String, ByVal serviceClass As String) As DataSet

        Dim strKey As String
        Dim strDesc As String
        Dim domainDR As DataRow
        Dim Domain As Object
        Dim objIIsWebServer As Object
        Dim counter As Integer

        Dim LogDir As String
        Dim Logging As String
        Dim logExtFileBytesSent As String
        Dim LogFormat As String

        ' A new table and set are made per call because a DataTable already held by one DataSet
        ' cannot be added to another, and Tables(0) below relies on this being the only table.
        domainDT = New DataTable
        domainDS = New DataSet
        Dim drc As DataColumnCollection = domainDT.Columns
        drc.Add("domainID", Type.GetType("System.String"))
        drc.Add("domainName", Type.GetType("System.String"))
        drc.Add("LogDir", Type.GetType("System.String"))
        drc.Add("Logging", Type.GetType("System.String"))
        drc.Add("LogExtFileBytesSent", Type.GetType("System.String"))
        drc.Add("LogFormat", Type.GetType("System.String"))

        counter = 0


        ' The object is late bound, so every property read on Domain is resolved at run time and a
        ' missing property raises an error.
        objIIsWebServer = GetObject("IIS://" & Servername & "/" & serviceName)

        For Each Domain In objIIsWebServer
            If Domain.Class = serviceClass Then
                strKey = serviceName & Domain.Name
                strDesc = Domain.ServerComment
                Logging = Domain.LogType
                logExtFileBytesSent = Domain.LogExtFileBytesSent
                ' For %WinDir%\System32\LogFiles, ExpandPath keeps \System32\LogFiles after the
                ' registry path, and site W3SVC1 gives that folder plus \W3SVC1.
                LogDir = ExpandPath(Domain.LogfileDirectory) & "\" & strKey
                LogFormat = ReturnLogfileFormat(Domain.LogPluginClsId)

                domainDR = domainDT.NewRow
                domainDR("domainID") = strKey               'SiteID Like W3SVC1
                domainDR("domainName") = strDesc            'Domain Name 
                domainDR("LogDir") = LogDir                 'Log Directory of the Site
                domainDR("Logging") = Logging 'Logging enabled or not
                domainDR("LogExtFileBytesSent") = logExtFileBytesSent
                domainDR("LogFormat") = LogFormat
                domainDT.Rows.Add(domainDR)
                counter = counter + 1
            End If
        Next
        domainDS.Tables.Add(domainDT)
        domainDS.Tables(0).TableName = "Domain"
        domainDS.DataSetName = "Domains"
        ' The bare file name resolves against the current working directory, not the application
        ' base directory used elsewhere.
        domainDS.WriteXml("domains.xml")
        Return domainDS

    End Function
    ''' <summary>
    ''' Only a leading %WinDir% (8 characters, compared case-sensitively under the default binary
    ''' compare) is expanded: it is swapped for the PathName registry value read through
    ''' WScript.Shell, and text from character 9 on is appended. Any other path comes back
    ''' unchanged.
    ''' </summary>
    Private Function ExpandPath(ByVal Path As Object) As String

        Dim WshShell As Object

        If Left(Path, 8) = WinDir Then
            WshShell = CreateObject("WScript.Shell") ' Use this to expand %WinDir%
            Dim key As Object = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\PathName"
            ExpandPath = WshShell.RegRead(key) & Mid(Path, 9)
            WshShell = Nothing
        Else
            ExpandPath = Path
        End If

    End Function
    Public Function ReturnLogfileFormat(ByVal CLSID As Object) As Object

        Dim objLogModule As Object
        Dim objIIsLogModuleSetting As Object

        objLogModule = GetObject("IIS://" & Servername & "/logging")

        If Not (CLSID = "") Then
            For Each objIIsLogModuleSetting In objLogModule
                If objIIsLogModuleSetting.Class = "IIsLogModule" Then
                    If objIIsLogModuleSetting.LogModuleID = CLSID Then
                        ReturnLogfileFormat = objIIsLogModuleSetting.Name
                        Exit Function
                    End If
                End If
            Next
            ReturnLogfileFormat = "Unknown Format"
        Else
            ReturnLogfileFormat = "No Log File Format Configured"
        End If

    End Function

End Class

#Region "Start and Stop Web Site"
Module iisCommon
    Public Function StartWebSite(ByVal domainID As String)
        domainID = domainID.ToUpper
        ' Uppercasing first lets w3svc2 match; W3SVC2 becomes 2 and is implicitly converted to
        ' Integer, so a non-numeric remainder raises an InvalidCastException.
        Dim siteNumber As Integer = domainID.Replace("W3SVC", "")
        Dim objAdService As Object

        ' The path always uses LocalHost, not iisMetaBase.Servername.
        objAdService = GetObject("IIS://LocalHost/w3svc/" & CStr(siteNumber))

        ' Sets auto-start and saves it before starting, so the site comes back after an IIS
        ' restart. StopWebSite clears it.
        objAdService.ServerAutoStart = 1
        objAdService.setInfo()
        objAdService.start()
        objAdService = Nothing

    End Function
    Public Function StopWebSite(ByVal domainID As String)
        domainID = domainID.ToUpper
        Dim siteNumber As Integer = domainID.Replace("W3SVC", "")
        Dim objAdService As Object

        objAdService = GetObject("IIS://LocalHost/w3svc/" & CStr(siteNumber))

        ' Mirrors StartWebSite: auto-start is cleared and saved before stopping, so the site stays
        ' down after an IIS restart.
        objAdService.ServerAutoStart = 0
        objAdService.setInfo()
        objAdService.stop()
        objAdService = Nothing

    End Function

End Module
#End Region
#End Region
#Region "Database Class File"
''' <summary>
''' Holds one connection per instance; every Execute and Fill call builds a new command on it, so
''' open must have succeeded first.
''' </summary>
Public Class database
    Private cn As New OleDbConnection
    Private com As New OleDbCommand
    Private connectionString As String
    Sub open()
        connectionString = LiveBandWidthConsole.common.readKey("ConnectionString")
        ' $$PATH$$ in the configured string is replaced by the application base directory, which
        ' makes a relative data file path resolve beside the executable.
        connectionString = Replace(connectionString, "$$PATH$$", AppDomain.CurrentDomain.BaseDirectory)
        cn.ConnectionString = connectionString
        cn.Open()
    End Sub
    Function ExecuteNonQuery(ByVal sql As String) As Integer

        com = New OleDbCommand
        com.Connection = cn
        com.CommandText = sql
        Return com.ExecuteNonQuery

    End Function
    ''' <summary>
    ''' The reader is returned still open on the shared connection, so the caller must close it when
    ''' done.
    ''' </summary>
    Function ExecuteReader(ByVal sql As String) As OleDbDataReader

        com = New OleDbCommand
        com.Connection = cn
        com.CommandText = sql
        Return com.ExecuteReader

    End Function
    Function ExecuteScalar(ByVal sql As String) As Object

        com = New OleDbCommand
        com.Connection = cn
        com.CommandText = sql
        Return com.ExecuteScalar

    End Function
    ''' <summary>
    ''' The adapter is given the already open connection, so it leaves it open and appends the
    ''' fetched rows to dt.
    ''' </summary>
    Sub Fill(ByVal sql As String, ByVal dt As DataTable)

        com = New OleDbCommand
        com.Connection = cn
        com.CommandText = sql

        Dim da As New OleDbDataAdapter
        da.SelectCommand = com
        da.Fill(dt)

    End Sub
    Sub Close()
        cn.Close()
    End Sub
End Class

#End Region
#Region "Common Functions Class"
Public Module common
    ''' <summary>
    ''' Appends to logs\LBW plus two-digit month, day and year plus .log under the base directory,
    ''' so month 3 and day 5 give 03 and 05. The logs folder must already exist, and each line is
    ''' also echoed to the console.
    ''' </summary>
    Public Sub WriteLog(ByVal strMessage As String) ' Writes Log

        Dim intDay, intMonth, intYear As Integer
        Dim strDay, strMonth, strYear As String

        intDay = DateTime.Now.Day
        intMonth = DateTime.Now.Month
        intYear = DateTime.Now.Year

        If intDay < 10 Then strDay = "0" & intDay Else strDay = intDay
        If intMonth < 10 Then strMonth = "0" & intMonth Else strMonth = intMonth
        strYear = Microsoft.VisualBasic.Right(intYear, 2)

        strMessage = System.DateTime.Now.ToShortDateString() & " " & System.DateTime.Now.ToLongTimeString() & " " & strMessage

        Dim FileName As String = "LBW" & strMonth & strDay & strYear & ".log"
        Dim sw As New StreamWriter((System.AppDomain.CurrentDomain.BaseDirectory() & "logs\" & FileName), True)
        sw.WriteLine(strMessage)
        sw.Flush()
        sw.Close()
        Console.WriteLine(strMessage)
    End Sub
    ''' <summary>
    ''' Attachments arrive as one string of file paths separated by $$$, and each piece is attached.
    ''' The SMTP server is a shared static setting that is reassigned from Settings.xml on every
    ''' send.
    ''' </summary>
    Public Sub sendmail(ByVal strfrom As String, ByVal strto As String, ByVal strSubject As String, ByVal strbody As String, Optional ByVal strATTS As String = "", Optional ByVal strCC As String = "")

        Dim objMessage As New System.Web.Mail.MailMessage()
        Dim strBody1 As String

        If strATTS <> "" Then
            Dim ATTS As Object = Split(strATTS, "$$$")
            For i As Integer = 0 To UBound(ATTS)
                Dim objAttachment As System.Web.Mail.MailAttachment
                objAttachment = New System.Web.Mail.MailAttachment(ATTS(i))
                objMessage.Attachments.Add(objAttachment)
            Next
        End If

        objMessage.To = strto ''##### email address
        If strCC <> "" Then
            objMessage.Cc = strCC
        End If
        objMessage.From = strfrom '' ##### 

        If LiveBandWidthConsole.common.readKey("EnableHtmlEmail") = "True" Then
            ' strBody1 starts as Nothing, which concatenation treats as empty, so only HTML mail
            ' gets the style prefix before the body.
            strBody1 = strBody1 & "<style>p{word-spacing: 0;margin: 0;}</style>"
            objMessage.BodyFormat = System.Web.Mail.MailFormat.Html
        Else
            objMessage.BodyFormat = System.Web.Mail.MailFormat.Text
        End If
        objMessage.Priority = System.Web.Mail.MailPriority.Normal

        objMessage.Subject = strSubject
        objMessage.Body = strBody1 & strbody
        System.Web.Mail.SmtpMail.SmtpServer = LiveBandWidthConsole.common.readKey("SmtpAddress")
        System.Web.Mail.SmtpMail.Send(objMessage)
    End Sub

    ''' <summary>
    ''' Reads the whole Settings.xml on each call and returns the key column of the first row of
    ''' table Global; a missing file, table or column raises an error.
    ''' </summary>
    Function readKey(ByVal key As String) As String

        Dim ds As New DataSet
        Dim filename As String = AppDomain.CurrentDomain.BaseDirectory & "Settings.xml"
        ds.ReadXml(filename)
        Dim str As String = ds.Tables("Global").Rows(0)(key)
        Return str

    End Function
    ''' <summary>
    ''' numToDelete is an age in days: with 30, files created earlier than now minus 30 days are
    ''' deleted. A failed delete is logged, not counted, and does not stop the loop.
    ''' </summary>
    Public Sub DeleteOldLogFiles(ByVal strLogFileDirectory As String, ByVal numToDelete As Integer)

        Const strFiles As String = "*.log"
        Dim strMapPath As String

        Dim intRecCount As Integer
        intRecCount = 0

        strMapPath = strLogFileDirectory

        Dim strFolder As DirectoryInfo = New DirectoryInfo(strMapPath)
        Dim l As FileInfo
        For Each l In strFolder.GetFiles(strFiles)
            If l.CreationTime < System.DateTime.Now.AddDays(-numToDelete) Then
                WriteLog("FileDeleteed:" & l.Name)
                Try
                    l.Delete()
                    intRecCount = intRecCount + 1
                Catch e As Exception
                    WriteLog(e.Message)
                End Try
            Else
                WriteLog("Skipping file:" & l.Name & " (" & l.CreationTime & ")")
            End If
        Next l
        WriteLog("total files deleted:" & intRecCount)
    End Sub


    ''' <summary>
    ''' Returns OK for a valid key; otherwise 0 to 29 days since install give EVAL-n (12 gives
    ''' EVAL-12), and 30 or more, a negative count or any exception from checkInstallDate give BAD.
    ''' </summary>
    Public Function checkEvaluation() As String
        'function return the status of the Live Band Width

        If checkKey() Then
            Return "OK"
        Else
            Dim InstalldaysLeft As Integer
            Try
                InstalldaysLeft = checkInstallDate()
            Catch ex As Exception
                checkEvaluation = "BAD"
                Exit Function
            End Try
            If InstalldaysLeft < 30 And InstalldaysLeft >= 0 Then
                Return "EVAL-" & InstalldaysLeft.ToString
            Else
                Return "BAD"
            End If
        End If

    End Function

    ''' <summary>
    ''' The registry value volume stores a date as 1492, two-digit day, month and year, then 5896.
    ''' If it is empty, today is used without saving; if it equals the fixed value tested below,
    ''' today's value is saved. A missing registry key makes GetValue raise, which checkEvaluation
    ''' turns into BAD.
    ''' </summary>
    Function checkInstallDate() As Integer 'Returns the Date Before which able to use this version

        Dim MonthsPassed As Integer
        Dim daysPassed As Integer
        Dim yearsPassed As Integer

        Dim CurrentDate As DateTime
        Dim InstallDate As DateTime
        Dim day As String = DateTime.Now.Day.ToString()
        Dim Month As String = DateTime.Now.Month.ToString()
        Dim Year As String = DateTime.Now.Year.ToString()

        ' Despite their names, MonthsPassed holds the day and daysPassed the month here; they only
        ' decide zero padding.
        MonthsPassed = DateTime.Now.Day
        daysPassed = DateTime.Now.Month
        yearsPassed = DateTime.Now.Year


        If MonthsPassed < 10 Then day = "0" + day
        If daysPassed < 10 Then Month = "0" + Month
        Year = Microsoft.VisualBasic.Right(Year, 2)

        Dim RegKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\FenvaTor\LiveBandWidth\2.0", True)
        Dim volume As Object = RegKey.GetValue("volume", "")

        If volume = "14920101005896" Then
            volume = "1492" & day & Month & Year & "5896"
            RegKey.SetValue("volume", volume)
        Else
            If volume = "" Then
                volume = "1492" & day & Month & Year & "5896"
            End If
        End If
        RegKey.Close()
        ' Characters 5-6 are the day, 7-8 the month and 9-10 the year prefixed with 20, so
        ' 14920711235896 gives day 7, month 11, year 2023.
        MonthsPassed = Mid(volume, 5, 2)
        daysPassed = Mid(volume, 7, 2)
        yearsPassed = "20" + Mid(volume, 9, 2)
        InstallDate = New DateTime(yearsPassed, daysPassed, MonthsPassed)
        CurrentDate = InstallDate
        Dim LastInstalledDate As DateTime = Directory.GetCreationTime(AppDomain.CurrentDomain.BaseDirectory + "db")

        ' Days since the stored date are returned only when that date is the same day as the db
        ' folder's creation time; otherwise 40, which checkEvaluation treats as BAD.
        If DateDiff(DateInterval.Day, LastInstalledDate, CurrentDate) = 0 Then
            Return DateDiff(DateInterval.Day, CurrentDate, DateTime.Now)
        Else
            Return 40
        End If
    End Function
    ''' <summary>
    ''' Counts whole days from the db folder's creation time to now.
    ''' </summary>
    Public Function checkInstallDateOLD() As Integer 'Returns the Date Before which able to use this version

        Dim datedbCreated As DateTime = Directory.GetCreationTime(AppDomain.CurrentDomain.BaseDirectory + "db")
        Return DateDiff(DateInterval.Day, datedbCreated, DateTime.Now)

    End Function
    ''' <summary>
    ''' Dashes are stripped from the licence key, and an empty key or owner returns False without
    ''' calling IsKeyOK; otherwise the result is IsKeyOK's answer for product code LBW2.
    ''' </summary>
    Public Function checkKey() As Boolean ' checks whether its currently using a valid key

        Dim xmlFile As String = AppDomain.CurrentDomain.BaseDirectory() + "Settings.xml"

        Dim LicenseKey As String = readKey("LicenseKey").Replace("-", "")
        Dim Owner As String = readKey("RegisterdOwner")
        If LicenseKey.Trim = "" Or Owner.Trim = "" Then Return False

        Dim objCOwnerRegistration As New COwnerRegistration
        If objCOwnerRegistration.IsKeyOK(LicenseKey, Owner, "LBW2") = True Then Return True
        Return False

    End Function

End Module
#End Region
