' Stand-in for Windows' System.Management (WMI), referenced by WifiSpot only when built off Windows:
' it answers "SELECT * FROM <class> [WHERE <property> = '<value>']" from the objects described in
' machine.txt, in the folder that WIFISPOT_MACHINE names, else in the program's own folder. Each
' [<class>] section of that file is one object, each <property>=<value> line under it a property;
' an empty value stands for a null one.

Public Class ManagementObjectSearcher

    ReadOnly Query As String

    Public Sub New(ByVal scope As String, ByVal query As String)
        Me.Query = query
    End Sub

    Public Sub New(ByVal query As String)
        Me.Query = query
    End Sub

    Public Function [Get]() As List(Of ManagementObject)
        Dim Parts As Match = Regex.Match(Query, "^\s*SELECT\s+\*\s+FROM\s+(\w+)(\s+WHERE\s+(\w+)\s*=\s*'([^']*)')?\s*$", RegexOptions.IgnoreCase)
        If Not Parts.Success Then
            Throw New ManagementException("Invalid query")
        End If
        Dim Folder As String = If(Environment.GetEnvironmentVariable("WIFISPOT_MACHINE"), AppDomain.CurrentDomain.BaseDirectory)
        Dim Found As New List(Of ManagementObject)
        Dim Current As ManagementObject = Nothing
        For Each Line As String In File.ReadAllLines(Path.Combine(Folder, "machine.txt"))
            Line = Line.Trim()
            If Line.StartsWith("[") Then
                Current = New ManagementObject
                If String.Equals(Line.Trim("["c, "]"c), Parts.Groups(1).Value, StringComparison.OrdinalIgnoreCase) Then
                    Found.Add(Current)
                End If
            ElseIf Current IsNot Nothing AndAlso Line.Contains("=") Then
                Current.Properties.Add(New PropertyData(Line.Substring(0, Line.IndexOf("="c)), Line.Substring(Line.IndexOf("="c) + 1)))
            End If
        Next
        If Parts.Groups(2).Success Then
            Found = Found.FindAll(Function(Item) Item.Properties.Exists(Function(Prop) _
                String.Equals(Prop.Name, Parts.Groups(3).Value, StringComparison.OrdinalIgnoreCase) AndAlso
                String.Equals(Prop.Value, Parts.Groups(4).Value, StringComparison.OrdinalIgnoreCase)))
        End If
        Return Found
    End Function
End Class

Public Class ManagementObject

    Public ReadOnly Property Properties As New List(Of PropertyData)

    Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
        Get
            Dim Found As PropertyData = Properties.Find(Function(Prop) String.Equals(Prop.Name, propertyName, StringComparison.OrdinalIgnoreCase))
            If Found Is Nothing Then
                Throw New ManagementException("Not found")
            End If
            Return Found.Value
        End Get
    End Property
End Class

Public Class PropertyData

    Public ReadOnly Property Name As String
    Public ReadOnly Property Value As Object

    Public Sub New(ByVal name As String, ByVal value As String)
        Me.Name = name
        Me.Value = If(value = "", Nothing, value)
    End Sub
End Class

Public Class ManagementException
    Inherits Exception

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class
