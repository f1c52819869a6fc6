Imports System.Security.Permissions
Imports System.Data
Public Class iisMetaBase
    Private Servername As String = "localhost"

    Private Const WinDir = "%WinDir%"
    Private domainDT As New DataTable
    Private domainDS As New DataSet


    '' ****************************************************************************
    '' This function returns a DataSet structure containing information
    '' about web sites. Returned columns include the service/site id, site name, 
    '' log file directory, the log type, whether the bytes sent are logged and
    '' the log file format.
    Public Function getSitesInfo() As DataSet
        ' The result comes from the domainDT and domainDS fields, made anew on each call.
        Return getSitesInfoFromReg("W3SVC", "IIsWebServer")
    End Function
    Private Function getSitesInfoFromReg(ByVal serviceName As String, ByVal serviceClass As String) As DataSet

        Dim siteID As String
        Dim logFormat As String
        Dim i As Integer
        Dim newRow As DataRow
        Dim comment As String
        Dim webServicesObject As Object
        Dim logDir As String
        Dim bytesSentLogged As String
        Dim iisLogger As String
        Dim siteObj As Object

        domainDT = New DataTable
        domainDS = New DataSet
        ' Columns to be added to the table.
        With domainDT.Columns
            .Add("domainID", Type.GetType("System.String"))
            .Add("domainName", Type.GetType("System.String"))
            .Add("LogDir", Type.GetType("System.String"))
            .Add("Logging", Type.GetType("System.String"))
            .Add("LogExtFileBytesSent", Type.GetType("System.String")) '是否记录每次请求发送的字节数
            .Add("LogFormat", Type.GetType("System.String"))
        End With

        i = 0
        ' Enumerating the W3SVC metabase node returns child nodes of every class, not only sites.
        webServicesObject = GetObject("IIS://" & Servername & "/" & serviceName)

        For Each siteObj In webServicesObject
            ' When an entry in the Metabase corresponds to the service (site), it's "Class" 
            ' has to be matching the type for an IIs Web server.
            If siteObj.Class = serviceClass Then
                ' The ID is the service name plus the numeric node name. For example, node "1"
                ' gives "W3SVC1", which StartWebSite and StopWebSite turn back into 1.
                siteID = serviceName & siteObj.Name
                comment = siteObj.ServerComment
                iisLogger = siteObj.LogType '是否启用日志
                bytesSentLogged = siteObj.LogExtFileBytesSent '是否记录每次请求发送的字节数
                ' A site's log folder is the configured directory plus its ID. For example,
                ' "D:\Logs" gives "D:\Logs\W3SVC1".
                logDir = ExpandPath(siteObj.LogfileDirectory) & "\" & siteID
                logFormat = ReturnLogfileFormat(siteObj.LogPluginClsId) '日志文件的记录格式

                newRow = domainDT.NewRow
                newRow.Item("domainID") = siteID
                ' ServerComment is the site description in IIS, which need not be a host name.
                newRow.Item("domainName") = comment
                newRow.Item("LogDir") = logDir
                newRow.Item("Logging") = iisLogger
                newRow.Item("LogExtFileBytesSent") = bytesSentLogged
                newRow.Item("LogFormat") = logFormat
                ' This row is added to the table.
                domainDT.Rows.Add(newRow)
                i = i + 1
            End If
        Next
        domainDS.Tables.Add(domainDT)

        ' Table - for identification
        domainDS.Tables(0).TableName = "Domain"
        domainDS.DataSetName = "Domains"
        ' The relative path writes to the process's current directory and replaces the file on
        ' every call.
        domainDS.WriteXml("domains.xml")

        Return Me.domainDS
    End Function

    Private Function ExpandPath(ByVal Path As Object) As String
        'Purpose:  Expands variabled paths as it comes out of the metabase
        'Inputs:   Path
        'Outputs:  ExpandedPath
        Dim objShell As Object
        Dim rootPath As Object
        ' Only a leading "%WinDir%" (8 characters) is expanded. Mid(Path, 9) keeps the rest, so
        ' "%WinDir%\System32\LogFiles" becomes the registry's Windows path plus
        ' "\System32\LogFiles". Other paths are returned unchanged.
        If Left(CStr(Path), 8) = WinDir Then
            objShell = CreateObject("WScript.Shell")
            rootPath = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\PathName"
            ExpandPath = objShell.RegRead(rootPath) & Mid(Path, 9)
            objShell = Nothing
        Else
            ExpandPath = Path
        End If
    End Function

    ''' <summary>
    ''' No return type is declared, so this returns Object, always holding a String.
    ''' </summary>
    Public Function ReturnLogfileFormat(ByVal CLSID As Object)
        'Purpose:  Get the logging format - IIS or W3C
        'Inputs:   CLSID
        'Outputs:  Returns the Logfile format
        'Algorithm:
        '           Extracts the logging format from the metabase - LogModuleID

        Dim LoggingDir As Object
        Dim loggerobject As Object

        'Open Metabase - iterate through the logging modules until one matches
        LoggingDir = GetObject("IIS://" & Servername + "/logging")

        ' An empty plugin ID means the site has no log format set, so the modules are not
        ' searched.
        If CLSID = "" Then
            ReturnLogfileFormat = "No Log File Format Configured"
            Exit Function
        Else
            For Each loggerobject In LoggingDir
                If loggerobject.Class = "IIsLogModule" Then
                    ' The format returned is the matching logging module's metabase name. If no
                    ' module matches, "Unknown Format" is returned.
                    If loggerobject.LogModuleID = CLSID Then
                        ReturnLogfileFormat = loggerobject.Name
                        Exit Function
                    End If
                End If
            Next
        End If
        ReturnLogfileFormat = "Unknown Format"
    End Function
End Class
