' Stand-in for System.Data.OleDb, which throws NotImplementedException on Mono, and for the Jet
' engine behind it: the members that the programs call, handed on to SQLite (Mono.Data.Sqlite).
' Parameters bind by position to the @names in the text, datediff and "select top N" act as in Jet.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb
    Public Enum OleDbType
        [Date] = 7
        VarWChar = 202
    End Enum

    Public Class OleDbConnection
        Public ConnectionString As String
        Friend Sqlite As SqliteConnection

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(JetDateDiff))
        End Sub
        Public Sub New()
        End Sub
        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub
        Public Sub Open()
            Dim m As Match = Regex.Match(ConnectionString, "Data Source\s*=\s*([^;]*)", RegexOptions.IgnoreCase)
            ' FailIfMissing: no new file, and the journal in memory: no file beside the database.
            Sqlite = New SqliteConnection("Data Source=" & m.Groups(1).Value.Trim.Trim(""""c).Replace("\", "/") & ";FailIfMissing=True")
            Sqlite.Open()
            Using c As New SqliteCommand("PRAGMA journal_mode=MEMORY", Sqlite)
                c.ExecuteNonQuery()
            End Using
        End Sub
        Public Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Close()
            Sqlite = Nothing
        End Sub
    End Class

    Public Class OleDbParameter
        Public ParameterName As String
        Public OleDbType As OleDbType = OleDbType.VarWChar
        Public Value As Object
    End Class

    Public Class OleDbParameterCollection
        Friend List As New List(Of OleDbParameter)
        Public Function Add(ByVal name As String, ByVal value As Object) As OleDbParameter
            Dim p As New OleDbParameter With {.ParameterName = name, .Value = value}
            If TypeOf value Is DateTime Then p.OleDbType = OleDbType.Date
            List.Add(p)
            Return p
        End Function
        Public Function Add(ByVal name As String, ByVal type As OleDbType) As OleDbParameter
            Dim p As New OleDbParameter With {.ParameterName = name, .OleDbType = type}
            List.Add(p)
            Return p
        End Function
        Default Public ReadOnly Property Item(ByVal name As String) As OleDbParameter
            Get
                ' An unknown name gives Nothing here, whereas System.Data.OleDb's indexer throws
                ' IndexOutOfRangeException.
                Return List.Find(Function(p) String.Equals(p.ParameterName, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class

    <SqliteFunction(Name:="datediff", Arguments:=3, FuncType:=FunctionType.Scalar)>
    Public Class JetDateDiff
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            ' Any interval other than "m" is counted in days here, unlike Jet's DateDiff, which
            ' also honours "yyyy", "q", "ww", "h" and the others.
            Dim interval As DateInterval = If(CStr(args(0)).ToLower = "m", DateInterval.Month, DateInterval.Day)
            Return DateDiff(interval, JetDate(args(1)), JetDate(args(2)))
        End Function
        Private Shared Function JetDate(ByVal value As Object) As DateTime
            If TypeOf value Is DateTime Then Return value
            Return DateTime.Parse(CStr(value), Globalization.CultureInfo.InvariantCulture)
        End Function
    End Class

    Public Class OleDbCommand
        Public Connection As OleDbConnection
        Public CommandText As String
        Public ReadOnly Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub
        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            CommandText = sql
            Me.Connection = connection
        End Sub

        ' The Jet text made SQLite's: top N becomes limit N, and the i-th @name outside a quoted
        ' string takes the i-th parameter added, whatever its name. Dates are stored as yyyy-MM-dd HH:mm:ss text.
        Private Function Build() As SqliteCommand
            Dim sql As String = Regex.Replace(CommandText, "^\s*select\s+top\s+(\d+)\s+(.*)$", "select $2 limit $1", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim cmd As New SqliteCommand(Connection.Sqlite)
            Dim i As Integer = 0
            sql = Regex.Replace(sql, "'[^']*'|@\w+", Function(m)
                                               If m.Value.StartsWith("'") Then Return m.Value
                                               Dim p As OleDbParameter = Parameters.List(i)
                                               Dim value As Object = p.Value
                                               If p.OleDbType = OleDbType.Date Then value = CDate(value).ToString("yyyy-MM-dd HH:mm:ss")
                                               cmd.Parameters.AddWithValue("@p" & i, value)
                                               i += 1
                                               Return "@p" & (i - 1)
                                           End Function)
            cmd.CommandText = sql
            Return cmd
        End Function
        Public Function ExecuteNonQuery() As Integer
            Return Build().ExecuteNonQuery()
        End Function
        Public Function ExecuteScalar() As Object
            Return Build().ExecuteScalar()
        End Function
        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Build().ExecuteReader())
        End Function
    End Class

    Public Class OleDbDataReader
        Friend Reader As SqliteDataReader
        Friend Sub New(ByVal reader As SqliteDataReader)
            Me.Reader = reader
        End Sub
        Public Function Read() As Boolean
            Return Reader.Read()
        End Function
        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Reader(name)
            End Get
        End Property
    End Class

    Public Class OleDbDataAdapter
        Public SelectCommand As OleDbCommand
        ' Columns take the type of the first row's values (SQLite's expressions have none declared).
        Public Function Fill(ByVal dt As DataTable) As Integer
            ' This needs the connection opened first; System.Data.OleDb's Fill opens a closed
            ' connection itself and closes it again afterwards, and this stub does not.
            Dim r As SqliteDataReader = SelectCommand.ExecuteReader().Reader
            Dim count As Integer = 0
            While r.Read()
                If count = 0 Then
                    For c As Integer = 0 To r.FieldCount - 1
                        If Not dt.Columns.Contains(r.GetName(c)) Then dt.Columns.Add(r.GetName(c), If(r.IsDBNull(c), GetType(Object), r.GetValue(c).GetType()))
                    Next
                End If
                Dim row As DataRow = dt.NewRow()
                For c As Integer = 0 To r.FieldCount - 1
                    row(r.GetName(c)) = r.GetValue(c)
                Next
                dt.Rows.Add(row)
                count += 1
            End While
            If count = 0 Then
                For c As Integer = 0 To r.FieldCount - 1
                    If Not dt.Columns.Contains(r.GetName(c)) Then dt.Columns.Add(r.GetName(c), r.GetFieldType(c))
                Next
            End If
            r.Close()
            Return count
        End Function
    End Class
End Namespace
