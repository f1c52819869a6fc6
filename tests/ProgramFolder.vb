Imports System.Net
Imports System.Net.Sockets
Imports Microsoft.Win32
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The programs' folder as setup leaves it, laid anew in the test's own folder for each test.
Module ProgramFolder
    ''' <summary>
    ''' Computed first because every other path here builds on it. It carries a closing slash, so
    ''' the string joins with Base &amp; "name" further down need no separator.
    ''' </summary>
    Public ReadOnly Base As String = AppBase()
    ''' <summary>
    ''' Since Base ends in a slash, the four ".." steps climb four folders from the test output
    ''' folder, and GetFullPath folds them into one absolute path.
    ''' </summary>
    Public ReadOnly Repo As String = Path.GetFullPath(Path.Combine(Base, "../../../../"))
    Public ReadOnly WinDir As String = Path.Combine(Base, "windows")
    Public ReadOnly W3SVC1 As String = Path.Combine(WinDir, "System32/LogFiles/W3SVC1")
    Public Const EvalKey As String = "Software\FenvaTor\LiveBandWidth\2.0"
    ''' <summary>
    ''' The value is never read. Declaring this field after Base and Repo makes PutOnPath run once,
    ''' on the module's first use, with both paths already set.
    ''' </summary>
    Private ReadOnly OnPath As Boolean = PutOnPath()

    ' The programs read their folder as BaseDirectory with its closing slash, which the test
    ' runner's AppDomain leaves out.
    Function AppBase() As String
        ' The setup object is reached through a non-public property and used late-bound, so
        ' ApplicationBase can be written on the running domain.
        Dim setup As Object = GetType(AppDomain).GetProperty("SetupInformationNoCopy", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(AppDomain.CurrentDomain)
        ' Trimming before appending gives exactly one slash, whether or not the folder already
        ' ended in one.
        setup.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "/"
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    ' Fresh Settings.xml, metabase.xml and database; installed today; one site logging in W3C format.
    Sub Prepare()
        ' Each folder is deleted and recreated, so nothing a previous test wrote survives. This
        ' also wipes W3SVC1 under windows, which is why it is recreated after the copies.
        For Each d As String In {"db", "logs", "xml", "lpc", "windows"}
            If Directory.Exists(Path.Combine(Base, d)) Then Directory.Delete(Path.Combine(Base, d), True)
            Directory.CreateDirectory(Path.Combine(Base, d))
        Next
        File.Copy(Path.Combine(Repo, "LiveBandWidthConsole/src/Settings.xml"), Path.Combine(Base, "Settings.xml"), True)
        File.Copy(Path.Combine(Repo, "stubs/metabase.xml"), Path.Combine(Base, "metabase.xml"), True)
        File.Copy(Path.Combine(Repo, "LiveBandWidthConsole/src/db/LiveBandWidth.mdb"), Path.Combine(Base, "db/LiveBandWidth.mdb"), True)
        Directory.CreateDirectory(W3SVC1)
        ' Points this registry value at the test's windows folder, the folder that holds the
        ' W3SVC1 log directory created above.
        SetRegistry("SOFTWARE\Microsoft\Windows NT\CurrentVersion", "PathName", WinDir)
        ' Comes last because the copy into db would change that folder's write time, and Install
        ' sets the time on it.
        Install(Date.Today)
    End Sub

    ' Once: the folder on PATH, with logparser and the run bits, as the README's start commands have it.
    Function PutOnPath() As Boolean
        File.Copy(Path.Combine(Repo, "bin/logparser"), Path.Combine(Base, "logparser"), True)
        ' Waits for chmod to exit so both files are executable before any test starts a process.
        Process.Start("chmod", "+x """ & Base & "logparser"" """ & Base & "LiveBandWidthConsole.exe""").WaitForExit()
        ' Puts Base first, with the Unix ":" separator, so this logparser copy is found ahead of
        ' any other one on PATH.
        Environment.SetEnvironmentVariable("PATH", Base & ":" & Environment.GetEnvironmentVariable("PATH"))
        Return True
    End Function

    ' The evaluation's install date, as setup and the first run leave it: registry and db folder.
    Sub Install(ByVal day As Date)
        ' The date sits as six digits, day then month then two-digit year, each zero-padded,
        ' between two fixed digit runs.
        SetRegistry(EvalKey, "volume", "1492" & day.ToString("ddMMyy") & "5896")
        ' The db folder must already exist here, so Install is only usable after Prepare has
        ' created it.
        Directory.SetLastWriteTime(Path.Combine(Base, "db"), day)
    End Sub

    ' Closed at once, so that the console run as a process reads it.
    Sub SetRegistry(ByVal key As String, ByVal name As String, ByVal value As String)
        ' CreateSubKey opens the key if it exists and creates it otherwise. Disposing the key
        ' writes the value out before the child process looks.
        Using k As RegistryKey = Registry.LocalMachine.CreateSubKey(key)
            k.SetValue(name, value)
        End Using
    End Sub

    Sub SetKey(ByVal key As String, ByVal value As String)
        Dim ds As New DataSet
        ds.ReadXml(Path.Combine(Base, "Settings.xml"))
        ' Sets a column in the first row of the Global table, which throws if Settings.xml has no
        ' such table or column. The whole DataSet is then written back over the file.
        ds.Tables("Global").Rows(0)(key) = value
        ds.WriteXml(Path.Combine(Base, "Settings.xml"))
    End Sub

    ''' <summary>
    ''' Opens a fresh connection for each call, so no connection stays open while the console uses
    ''' the same file.
    ''' </summary>
    Function Sql(ByVal text As String) As Object
        Using c As New SqliteConnection("Data Source=" & Path.Combine(Base, "db/LiveBandWidth.mdb"))
            c.Open()
            ' Keeps the rollback journal in memory rather than in a file next to the database.
            Call New SqliteCommand("PRAGMA journal_mode=MEMORY", c).ExecuteNonQuery()
            Using cmd As New SqliteCommand(text, c)
                ' Returns the first column of the first row, which suits count and select queries;
                ' inserts are run through the same path.
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Sub Daily(ByVal id As String, ByVal name As String, ByVal mb As Double, ByVal day As Date)
        ' Invariant culture writes a number such as 12.5 with a dot. A comma there would split the
        ' value into two SQL columns. The day is stored at midnight.
        Sql(String.Format(Globalization.CultureInfo.InvariantCulture, "insert into T_Daily_BandWidth values('{0}','{1}',{2},'{3:yyyy-MM-dd} 00:00:00')", id, name, mb, day))
    End Sub

    ' Runs the console analyzer in the programs' folder; returns what it printed.
    Function RunConsole() As String
        ' Runs the exe under mono in Base, so the relative files it opens come from the prepared
        ' folder.
        Dim info As New ProcessStartInfo("mono", """" & Base & "LiveBandWidthConsole.exe""") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True, .WorkingDirectory = Base}
        Using p As Process = Process.Start(info)
            ' All of stdout comes first, then stderr, and both are read before the wait returns.
            Dim output As String = p.StandardOutput.ReadToEnd() & p.StandardError.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function

    Function Attribute(ByVal path As String, ByVal name As String) As String
        Dim doc As New Xml.XmlDocument
        doc.Load(IO.Path.Combine(Base, "metabase.xml"))
        ' The node whose path attribute equals path must exist; otherwise the cast yields Nothing
        ' and GetAttribute throws.
        Return CType(doc.SelectSingleNode("//node[@path='" & path & "']"), Xml.XmlElement).GetAttribute(name)
    End Function

    ' Answers each dialog that opens while action runs (message boxes, and forms shown with
    ' ShowDialog), on the dialog's own thread (BeginInvoke: see MainForm.OnFormThread); returns
    ' their texts.
    Function Answering(ByVal answer As DialogResult, ByVal action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim running As Boolean = True
        ' The message box form's Text is only its caption, so its body is read from this
        ' non-public field of the Windows Forms implementation.
        Dim field As Reflection.FieldInfo = GetType(MessageBox).GetNestedType("MessageBoxForm", Reflection.BindingFlags.NonPublic).GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim watcher As New Threading.Thread(Sub()
                                                While running
                                                    ' Iterates over a snapshot, so forms opening or
                                                    ' closing mid-loop do not disturb the iteration.
                                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                                        ' A form whose DialogResult is already set is
                                                        ' closing, which keeps each dialog from being
                                                        ' recorded and answered twice.
                                                        If f.Modal AndAlso f.Visible AndAlso f.IsHandleCreated AndAlso f.DialogResult = DialogResult.None Then
                                                            SyncLock texts
                                                                texts.Add(If(f.GetType.Name = "MessageBoxForm", CStr(field.GetValue(f)), f.Text))
                                                            End SyncLock
                                                            ' EndInvoke blocks until the dialog's thread has set
                                                            ' the result, so the next pass sees it as answered.
                                                            f.EndInvoke(f.BeginInvoke(New MethodInvoker(Sub() f.DialogResult = answer)))
                                                        End If
                                                    Next
                                                    Threading.Thread.Sleep(50)
                                                End While
                                            End Sub)
        watcher.Start()
        Try
            action()
        Finally
            ' In Finally, so the watcher stops even when action throws. Join makes texts complete
            ' before it is returned.
            running = False
            watcher.Join()
        End Try
        Return texts
    End Function

    ' The main window once its sites are loaded and its loading thread has ended.
    Function OpenMain() As MainForm
        Dim f As New MainForm
        f.Show()
        ' Read through the non-public field, so the wait below can also require that the loading
        ' thread has finished.
        Dim loading As Threading.Thread = GetType(MainForm).GetField("trLoadSites", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
        ' Uses And, not AndAlso, so all three conditions are evaluated on every poll.
        WaitFor(Function() f.StatusBar1.Panels(0).Text.Contains("Total domains") And f.cmbDomains.Items.Count > 0 And Not loading.IsAlive)
        Return f
    End Function

    Sub AddSite(ByVal number As Integer, ByVal name As String, ByVal format As String, Optional ByVal bytesSent As String = "True")
        Dim doc As New Xml.XmlDocument
        doc.Load(Path.Combine(Base, "metabase.xml"))
        Dim e As Xml.XmlElement = doc.CreateElement("node")
        ' Each pair becomes an attribute. For example, number 2 gives path "W3SVC/2". The plugin
        ' id is copied from the node at logging/format, which must exist.
        For Each a As String() In {({"path", "W3SVC/" & number}), ({"class", "IIsWebServer"}), ({"ServerComment", name}), ({"LogType", "1"}), ({"LogExtFileBytesSent", bytesSent}), ({"LogfileDirectory", "%WinDir%\System32\LogFiles"}), ({"ServerState", "2"}),
                                   ({"LogPluginClsId", CType(doc.SelectSingleNode("//node[@path='logging/" & format & "']"), Xml.XmlElement).GetAttribute("LogModuleID")})}
            e.SetAttribute(a(0), a(1))
        Next
        doc.DocumentElement.AppendChild(e)
        doc.Save(Path.Combine(Base, "metabase.xml"))
    End Sub

    ' Waits, pumping the forms' messages, until done holds or 30 seconds pass.
    Sub WaitFor(ByVal done As Func(Of Boolean))
        Dim until As Date = Date.Now.AddSeconds(30)
        While Not done() And Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        ' Checks done once more, so a timeout fails the test instead of returning quietly.
        Assert.True(done())
    End Sub

    ' An SMTP listener on localhost port 25: each mail's DATA, in order.
    Class SmtpListener
        Implements IDisposable
        Public ReadOnly Mails As New List(Of String)
        Private ReadOnly listener As New TcpListener(IPAddress.Loopback, 25)
        Sub New()
            listener.Start()
            ' A background thread, so a listener that is never disposed does not keep the test
            ' process alive.
            Dim t As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
            t.Start()
        End Sub
        Private Sub Serve()
            ' Dispose stops the listener, which makes the pending accept throw. The empty Catch
            ' turns that into the normal end of Serve.
            Try
                While True
                    ' Serves one client at a time; the next accept happens only after this client
                    ' quits or disconnects.
                    Using client As TcpClient = listener.AcceptTcpClient(), s As NetworkStream = client.GetStream(),
                          r As New StreamReader(s), w As New StreamWriter(s) With {.AutoFlush = True, .NewLine = vbCrLf}
                        w.WriteLine("220 localhost")
                        Dim line As String = r.ReadLine()
                        While line IsNot Nothing
                            If line.ToUpper.StartsWith("DATA") Then
                                w.WriteLine("354 go on")
                                Dim mail As New Text.StringBuilder
                                line = r.ReadLine()
                                ' The body is every line up to the lone "." that SMTP uses to end
                                ' DATA. The lines are kept with CRLF endings.
                                While line <> "."
                                    mail.AppendLine(line)
                                    line = r.ReadLine()
                                End While
                                SyncLock Mails
                                    Mails.Add(mail.ToString)
                                End SyncLock
                                w.WriteLine("250 ok")
                            ElseIf line.ToUpper.StartsWith("QUIT") Then
                                w.WriteLine("221 bye")
                                Exit While
                            Else
                                ' HELO, MAIL FROM, RCPT TO and any other command are accepted
                                ' without being checked.
                                w.WriteLine("250 ok")
                            End If
                            line = r.ReadLine()
                        End While
                    End Using
                End While
            Catch ex As Exception
            End Try
        End Sub
        Sub Dispose() Implements IDisposable.Dispose
            listener.Stop()
        End Sub
    End Class
End Module
