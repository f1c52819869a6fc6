' Adds a site to the T_domains table only when no row already has the same ID and name, filling
' the new row's log retention and traffic settings from values read through common.readKey. The
' count query and the insert each open db and close it in a Finally block, so a failure in either
' still closes db before the error propagates.
Option Strict On
Option Explicit On 

Imports Microsoft.Win32
Imports System.reflection
Module LogParser
    Public strConnString As String
#Region "Insert Domain"
    '---------------------------概要说明------------------------------
    ' 函数名：insertDomain
    ' 参数：
    '       domainID:新站点Dommian ID
    '       domainName:新站点域名
    ' 返回值：
    ' 创建时间：2003年11月27日
    ' 最后修改时间
    '    2005年1月20日 修改为记录域名流量增加业务所需的信息
    ' 功能：首先判断数据库中是否已有该domain信息,
    '   没有时对表t_domains添加相应的记录。
    '------------------------------------------------------------------
    Public Sub insertDomain(ByVal domainID As String, ByVal domainName As String)

        Dim strSQL As String
        Dim db As New database
        Dim RecordCounts As Integer = 0
        ' All five settings are converted before any query runs, so a value that cannot convert
        ' throws here, before the table is read or changed.
        Dim logDeleteDays As Integer = CType(common.readKey("logDeleteDays"), Integer)

        Dim DefaultTrafficLimit As Double = CType(common.readKey("DefaultTrafficLimit"), Double)
        Dim DefaultTrafficAction As Integer = CType(common.readKey("DefaultTrafficAction"), Integer)
        Dim DefaultEnableTrafficLimit As Integer = CType(common.readKey("DefaultEnableTrafficLimit"), Integer)
        Dim DefaultBillingCycleDay As Integer = CType(common.readKey("DefaultBillingCycleDay"), Integer)

        ' Doubling single quotes keeps each value one SQL string literal: a'b becomes 'a''b'.
        Dim safeDomainID As String = Replace(domainID, "'", "''")
        Dim safeDomainName As String = Replace(domainName, "'", "''")

        strSQL = "select count(*) as totalRecords from T_domains where domainID='" & safeDomainID & "' and domainName='" & safeDomainName & "'"
        db.open()
        Try
            RecordCounts = CType(db.ExecuteScalar(strSQL), Integer)
        Finally
            db.Close()
        End Try
        ' A match needs both ID and name, so an existing ID under a different name gets another
        ' row.
        If RecordCounts = 0 Then
            strSQL = "insert into T_domains(domainID,domainName,logDeleteDays,EnableTrafficLimit,TrafficLimit,TrafficAction,BillingCycleDay)"
            ' The limit is written with a point, whatever the culture's decimal separator.
            strSQL = strSQL & " values('" & safeDomainID & "','" & safeDomainName & "'," & logDeleteDays & "," & DefaultEnableTrafficLimit & "," & DefaultTrafficLimit.ToString(Globalization.CultureInfo.InvariantCulture) & "," & DefaultTrafficAction & "," & DefaultBillingCycleDay & ")"
            db.open()
            Try
                db.ExecuteNonQuery(strSQL)
            Finally
                db.Close()
            End Try
        End If
    End Sub

#End Region

    
End Module
