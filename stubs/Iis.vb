' Stand-in for IIS's ADSI provider (GetObject("IIS://localhost/...")) and for WScript.Shell's
' RegRead, which can't be had here. The metabase is metabase.xml beside the programs: one <node>
' per metabase node, with its path, its class and its properties as attributes.
Imports System.Xml

Module IisStandIn
    ' Shadows Interaction.GetObject in this namespace: IIS:// paths on this machine answer from
    ' metabase.xml, any other path goes to Visual Basic's GetObject as before.
    Public Function GetObject(ByVal PathName As String) As Object
        Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(PathName, "^IIS://localhost/(.+)$", Text.RegularExpressions.RegexOptions.IgnoreCase)
        If Not m.Success Then Return Interaction.GetObject(PathName)
        Dim file As String = AppDomain.CurrentDomain.BaseDirectory & "metabase.xml"
        Dim doc As New XmlDocument
        doc.Load(file)
        For Each e As XmlElement In doc.DocumentElement.SelectNodes("node")
            If String.Equals(e.GetAttribute("path"), m.Groups(1).Value, StringComparison.OrdinalIgnoreCase) Then Return New IisNode(e, file)
        Next
        Throw New Exception("The system cannot find the path specified: " & PathName)
    End Function
End Module

Public Class IisNode
    Implements IEnumerable
    Private ReadOnly node As XmlElement
    Private ReadOnly file As String

    Friend Sub New(ByVal node As XmlElement, ByVal file As String)
        Me.node = node
        Me.file = file
    End Sub
    Private Property Prop(ByVal name As String) As String
        Get
            Return node.GetAttribute(name)
        End Get
        Set(ByVal value As String)
            node.SetAttribute(name, value)
        End Set
    End Property
    Public ReadOnly Property [Class]() As String
        Get
            Return Prop("class")
        End Get
    End Property
    Public ReadOnly Property Name() As String
        Get
            Return Prop("path").Substring(Prop("path").LastIndexOf("/") + 1)
        End Get
    End Property
    Public ReadOnly Property ServerComment() As String
        Get
            Return Prop("ServerComment")
        End Get
    End Property
    Public ReadOnly Property LogType() As String
        Get
            Return Prop("LogType")
        End Get
    End Property
    Public ReadOnly Property LogExtFileBytesSent() As String
        Get
            Return Prop("LogExtFileBytesSent")
        End Get
    End Property
    Public ReadOnly Property LogfileDirectory() As String
        Get
            Return Prop("LogfileDirectory")
        End Get
    End Property
    Public ReadOnly Property LogPluginClsId() As String
        Get
            Return Prop("LogPluginClsId")
        End Get
    End Property
    Public ReadOnly Property LogModuleID() As String
        Get
            Return Prop("LogModuleID")
        End Get
    End Property
    Public Property ServerAutoStart() As Object
        Get
            ' Gives the attribute's text, such as "1", whereas IIS's ADSI provider gives
            ' ServerAutoStart as a Boolean.
            Return Prop("ServerAutoStart")
        End Get
        Set(ByVal value As Object)
            Prop("ServerAutoStart") = CStr(value)
        End Set
    End Property
    Public Sub SetInfo()
        node.OwnerDocument.Save(file)
    End Sub
    ' ServerState as IIS keeps it: 2 started, 4 stopped.
    Public Sub Start()
        Prop("ServerState") = "2"
        SetInfo()
    End Sub
    Public Sub [Stop]()
        Prop("ServerState") = "4"
        SetInfo()
    End Sub
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Dim children As New List(Of IisNode)
        Dim parent As String = Prop("path") & "/"
        For Each e As XmlElement In node.ParentNode.SelectNodes("node")
            Dim p As String = e.GetAttribute("path")
            If p.StartsWith(parent, StringComparison.OrdinalIgnoreCase) AndAlso p.IndexOf("/", parent.Length) < 0 Then children.Add(New IisNode(e, file))
        Next
        Return children.GetEnumerator()
    End Function
End Class

<Runtime.InteropServices.ProgId("WScript.Shell")>
Public Class WshShell
    ' Reads HKEY_LOCAL_MACHINE\key\value from the registry; empty where it is missing.
    Public Function RegRead(ByVal name As String) As Object
        ' The root named before the first backslash is dropped and HKEY_LOCAL_MACHINE is always
        ' read, unlike WScript.Shell, which reads the root that is named.
        Dim path As String = name.Substring(name.IndexOf("\") + 1)
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(path.Substring(0, path.LastIndexOf("\")))
        ' A missing key or value gives an empty string here, whereas WScript.Shell's RegRead
        ' raises an error.
        If key Is Nothing Then Return ""
        Return key.GetValue(path.Substring(path.LastIndexOf("\") + 1), "")
    End Function
End Class
