' Stand-in for System.Management (WMI): answers "SELECT * FROM <class>" from a plain-text repository,
' the file named by WMI_REPOSITORY or else wmi-repository.ini beside this assembly. Its classes are
' Components, so callers may dispose them; they hold nothing to release.

''' <summary>Runs a WMI query against the repository file.</summary>
Public Class ManagementObjectSearcher
    Inherits ComponentModel.Component
    Private ReadOnly scope As String
    Private ReadOnly query As String

    Public Sub New(query As String)
        Me.New("root\cimv2", query)
    End Sub

    Public Sub New(scope As String, query As String)
        Me.scope = scope
        Me.query = query
    End Sub

    ''' <summary>Reads the repository afresh and returns the instances of the queried class, in file order.</summary>
    Public Function [Get]() As ManagementObjectCollection
        Dim path As String = Environment.GetEnvironmentVariable("WMI_REPOSITORY")
        If String.IsNullOrEmpty(path) Then
            path = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(ManagementObjectSearcher).Assembly.Location), "wmi-repository.ini")
        End If
        Dim ns As String = If(scope.StartsWith("\\.\"), scope.Substring(4), scope)
        Dim header As String = "[" & ns & ":" & Regex.Match(query, "FROM\s+(\w+)", RegexOptions.IgnoreCase).Groups(1).Value & "]"
        Dim result As New ManagementObjectCollection()
        Dim props As Dictionary(Of String, String) = Nothing
        For Each raw As String In File.ReadAllLines(path)
            Dim line As String = raw.Trim()
            If line = "" OrElse line.StartsWith(";") Then Continue For
            If line.StartsWith("[") Then
                props = Nothing
                If String.Equals(line, header, StringComparison.OrdinalIgnoreCase) Then
                    props = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                    result.Items.Add(New ManagementObject(props))
                End If
            ElseIf props IsNot Nothing AndAlso line.IndexOf("="c) > 0 Then
                Dim i As Integer = line.IndexOf("="c)
                Dim value As String = line.Substring(i + 1).Trim()
                props(line.Substring(0, i).Trim()) = If(value = "", Nothing, value)
            End If
        Next
        Return result
    End Function
End Class

''' <summary>The instances a query returned.</summary>
Public Class ManagementObjectCollection
    Inherits ComponentModel.Component
    Implements IEnumerable

    Friend ReadOnly Items As New List(Of ManagementObject)

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Items.GetEnumerator()
    End Function
End Class

''' <summary>One instance; its properties are the repository's text values.</summary>
Public Class ManagementObject
    Inherits ComponentModel.Component
    Private ReadOnly props As Dictionary(Of String, String)

    Friend Sub New(props As Dictionary(Of String, String))
        Me.props = props
    End Sub

    Default Public ReadOnly Property Item(propertyName As String) As Object
        Get
            If Not props.ContainsKey(propertyName) Then Throw New Exception("Not found")
            Return props(propertyName)
        End Get
    End Property
End Class
