Module iisCommon
#Region "Web Server Configuration"
    '----------------------------概要说明-----------------------------
    ' 函数名：StartWebSite
    ' 作用：启动一个网站
    ' 参数：
    '   domainID: 网站的domain ID
    ' 返回值：
    ' 创建时间：2003年12月31日
    '------------------------------------------------------------------
    Public Function StartWebSite(ByVal domainID As String) '启动指定网站
        Dim siteID As Integer
        Dim siteObject As Object

        domainID = domainID.ToUpper
        ' Upper-casing lets Replace strip "w3svc" in any case, so "w3svc3" becomes 3. An ID that
        ' leaves non-digits makes CType throw.
        siteID = CType(domainID.Replace("W3SVC", ""), Integer)
        siteObject = GetObject("IIS://LocalHost/w3svc/" & CType(siteID, String))
        With siteObject
            ' ServerAutoStart is saved as 1 before starting, so the site starts again with the
            ' service.
            .ServerAutoStart = 1
            .setInfo()
            .start()
        End With
        ' The function has no result; callers always receive Nothing.
        Return Nothing
    End Function

    '----------------------------概要说明-----------------------------
    ' 函数名：StopWebSite
    ' 作用：停止一个网站
    ' 参数：
    '    domainID: 网站的domain ID
    ' 返回值：
    ' 创建时间：2003年12月31日
    '------------------------------------------------------------------
    Public Function StopWebSite(ByVal domainID As String) '停止指定网站
        Dim siteID As Integer
        Dim siteObject As Object

        ' 去掉domain ID中的"W3SVC"
        domainID = domainID.ToUpper
        siteID = CType(domainID.Replace("W3SVC", ""), Integer)

        siteObject = GetObject("IIS://LocalHost/w3svc/" & CType(siteID, String))
        With siteObject
            ' Auto-start is saved as 0 before the site is stopped, so it stays stopped.
            .ServerAutoStart = 0
            .setInfo()
            .stop()
        End With
        Return Nothing
    End Function
#End Region
End Module
