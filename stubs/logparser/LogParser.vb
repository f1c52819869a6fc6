' Stand-in for the log query tool that ProcessLogs runs, which can't be had here. It does the real
' work for the one query that ProcessLogs builds, in the IIS, NCSA and IISW3C input formats:
'   select TO_DATE(<date field>) as <alias>, sum(<bytes field>) as <alias> into '<xml file>'
'   from '<folder>\<prefix>*.log' group by <alias>  -i:<format> -o:XML -iCheckPoint:<file>
' The checkpoint file keeps, per log file, how far it was read, so a run sums only what was added.
Imports System.Globalization
Imports System.Text.RegularExpressions

Module LogParser
    ReadOnly IisFields() As String = {"UserIP", "UserName", "Date", "Time", "ServiceInstance", "HostName", "ServerIP", "TimeTaken", "BytesReceived", "BytesSent", "StatusCode", "Win32StatusCode", "RequestType", "Target", "Parameters"}
    ReadOnly NcsaFields() As String = {"RemoteHostName", "RemoteLogName", "UserName", "DateTime", "Request", "StatusCode", "BytesSent"}

    Function Main(ByVal args() As String) As Integer
        Dim text As String = String.Join(" ", args)
        Dim q As Match = Regex.Match(text, "select\s+TO_DATE\((?<date>[\w-]+)\)\s+as\s+(?<dateAs>\w+)\s*,\s*sum\((?<bytes>[\w-]+)\)\s+as\s+(?<bytesAs>\w+)\s+into\s+'(?<into>[^']+)'\s+from\s+'(?<from>[^']+)'\s+group\s+by\s+\w+", RegexOptions.IgnoreCase)
        Dim format As String = Regex.Match(text, "-i:(\w+)", RegexOptions.IgnoreCase).Groups(1).Value.ToUpper
        Dim checkPoint As String = Regex.Match(text, "-iCheckPoint:""?([^""]+)""?", RegexOptions.IgnoreCase).Groups(1).Value.Trim
        If Not q.Success Or Array.IndexOf({"IIS", "NCSA", "IISW3C"}, format) < 0 Then
            Console.Error.WriteLine("Error: query or input format not understood")
            Return 1
        End If

        Dim read As New Dictionary(Of String, Long)
        checkPoint = LocalPath(checkPoint)
        If checkPoint <> "" AndAlso File.Exists(checkPoint) Then
            For Each line As String In File.ReadAllLines(checkPoint)
                Dim parts() As String = line.Split(ControlChars.Tab)
                If parts.Length = 2 Then read(parts(0)) = CLng(parts(1))
            Next
        End If

        Dim totals As New SortedDictionary(Of Date, Long)
        Dim from As String = LocalPath(q.Groups("from").Value)
        Dim folder As String = Path.GetDirectoryName(from)
        If Directory.Exists(folder) Then
            Dim files() As String = Directory.GetFiles(folder, Path.GetFileName(from))
            Array.Sort(files)
            For Each logFile As String In files
                Dim start As Long = 0
                If read.ContainsKey(logFile) AndAlso read(logFile) <= New FileInfo(logFile).Length Then start = read(logFile)
                read(logFile) = ReadLog(logFile, start, format, q.Groups("date").Value, q.Groups("bytes").Value, totals)
            Next
        End If

        If totals.Count > 0 Then
            Using w As New StreamWriter(LocalPath(q.Groups("into").Value), False)
                w.WriteLine("<?xml version=""1.0"" encoding=""utf-8"" standalone=""yes""?>")
                w.WriteLine("<ROOT DATE_CREATED=""" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & """>")
                For Each day As KeyValuePair(Of Date, Long) In totals
                    w.WriteLine("<ROW>")
                    w.WriteLine("  <" & q.Groups("dateAs").Value & ">" & day.Key.ToString("yyyy-MM-dd") & "</" & q.Groups("dateAs").Value & ">")
                    w.WriteLine("  <" & q.Groups("bytesAs").Value & ">" & day.Value & "</" & q.Groups("bytesAs").Value & ">")
                    w.WriteLine("</ROW>")
                Next
                w.WriteLine("</ROOT>")
            End Using
        End If
        If checkPoint <> "" Then
            Using w As New StreamWriter(checkPoint, False)
                For Each entry As KeyValuePair(Of String, Long) In read
                    w.WriteLine(entry.Key & ControlChars.Tab & entry.Value)
                Next
            End Using
        End If
        ' Only this one statistics line is printed, whereas Log Parser prints a Statistics block
        ' with Elements processed, Elements output and Execution time.
        Console.WriteLine("Elements output: " & totals.Count)
        Return 0
    End Function

    ' Paths arrive as Windows wrote them.
    Function LocalPath(ByVal p As String) As String
        Return p.Replace("\", "/")
    End Function

    ' Adds the bytes of each whole line from offset start on to its day; returns the offset after
    ' the last whole line. W3C files name their fields in #Fields: lines.
    Function ReadLog(ByVal logFile As String, ByVal start As Long, ByVal format As String, ByVal dateField As String, ByVal bytesField As String, ByVal totals As SortedDictionary(Of Date, Long)) As Long
        Dim data() As Byte = File.ReadAllBytes(logFile)
        Dim fields() As String = If(format = "IIS", IisFields, NcsaFields)
        Dim lineStart As Long = 0
        For i As Long = 0 To data.Length - 1
            If data(i) <> 10 Then Continue For
            Dim line As String = Text.Encoding.UTF8.GetString(data, CInt(lineStart), CInt(i - lineStart)).TrimEnd(ControlChars.Cr)
            Dim inRange As Boolean = lineStart >= start
            lineStart = i + 1
            If format = "IISW3C" AndAlso line.StartsWith("#Fields:") Then fields = line.Substring(8).Trim.Split(" "c)
            If Not inRange Or line.Trim = "" Or line.StartsWith("#") Then Continue For
            Dim values() As String
            Select Case format
                Case "IIS"
                    values = Array.ConvertAll(line.Split(","c), Function(v) v.Trim)
                Case "NCSA"
                    Dim m As Match = Regex.Match(line, "^(\S+) (\S+) (\S+) \[([^\]]+)\] ""([^""]*)"" (\S+) (\S+)")
                    If Not m.Success Then Continue For
                    values = {m.Groups(1).Value, m.Groups(2).Value, m.Groups(3).Value, m.Groups(4).Value, m.Groups(5).Value, m.Groups(6).Value, m.Groups(7).Value}
                Case Else
                    values = line.Split(" "c)
            End Select
            Dim d As Integer = Array.FindIndex(fields, Function(f) f.Equals(dateField, StringComparison.OrdinalIgnoreCase))
            Dim b As Integer = Array.FindIndex(fields, Function(f) f.Equals(bytesField, StringComparison.OrdinalIgnoreCase))
            If d < 0 Or b < 0 Or d >= values.Length Or b >= values.Length Then Continue For
            Dim day As Date
            If Not Date.TryParseExact(values(d).Split(" "c)(0), {"M/d/yy", "M/d/yyyy", "yyyy-MM-dd", "dd/MMM/yyyy:HH:mm:ss"}, CultureInfo.InvariantCulture, DateTimeStyles.None, day) Then Continue For
            Dim bytes As Long
            If Not Long.TryParse(values(b), bytes) Then bytes = 0
            If totals.ContainsKey(day.Date) Then totals(day.Date) += bytes Else totals(day.Date) = bytes
        Next
        Return lineStart
    End Function
End Module
