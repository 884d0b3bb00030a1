' STAND-IN for Windows' WMI, not part of the program: an assembly named System.Management that the
' program is built against and loaded with under Mono in place of the framework's (whose queries all
' throw there). It holds only the members the program calls. Its answers come from the simulated
' machine (../Machine.vb): each [wmi <namespace> <class>] section is one instance and its Key=Value
' lines the properties; a line "Method.Param=Value" is an out-parameter that Method returns, and a
' line "Method=OtherMethod" makes Method store its in-parameters as OtherMethod's out-parameters.
Imports System.Text.RegularExpressions

Namespace System.Management

    Public Class ManagementException
        Inherits Exception

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class ManagementBaseObject
        Friend ReadOnly Properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Default Public Property Item(propertyName As String) As Object
            Get
                If Not Properties.ContainsKey(propertyName) Then Throw New ManagementException("Not found: " & propertyName)
                Return Properties(propertyName)
            End Get
            Set(value As Object)
                Properties(propertyName) = value
            End Set
        End Property
    End Class

    Public Class ManagementObject
        Inherits ManagementBaseObject

        Private ReadOnly Scope As String
        Private ReadOnly Path As String

        ''' <summary>Binds to the instance at pathString ("Class.Key='Value'") when a method is used, as WMI does.</summary>
        Public Sub New(scopeString As String, pathString As String, options As Object)
            Scope = scopeString
            Path = pathString
        End Sub

        Friend Sub New(scopeString As String, className As String, instance As MachineSection)
            Scope = scopeString
            Dim keys As List(Of String) = instance.Keys()
            Path = className & If(keys.Count > 0, "." & keys(0) & "=""" & instance.GetValue(keys(0)) & """", "")
            For Each key In keys.Where(Function(k) Not k.Contains("."))
                Properties(key) = instance.GetValue(key)
            Next
        End Sub

        Public Function GetMethodParameters(methodName As String) As ManagementBaseObject
            Bind(New Machine())
            Return New ManagementBaseObject()
        End Function

        Public Function InvokeMethod(methodName As String, inParameters As ManagementBaseObject, options As Object) As ManagementBaseObject
            Dim laptop As New Machine()
            Dim instance As MachineSection = Bind(laptop)
            Dim result As New ManagementBaseObject()
            Dim target As String = instance.GetValue(methodName)
            If target IsNot Nothing AndAlso inParameters IsNot Nothing Then
                For Each p In inParameters.Properties
                    instance.SetValue(target & "." & p.Key, Convert.ToString(p.Value))
                Next
                laptop.Save()
                Return result
            End If
            For Each key In instance.Keys().Where(Function(k) k.StartsWith(methodName & ".", StringComparison.OrdinalIgnoreCase))
                result(key.Substring(methodName.Length + 1)) = instance.GetValue(key)
            Next
            If result.Properties.Count = 0 Then Throw New ManagementException("Method not found: " & methodName)
            Return result
        End Function

        ''' <summary>The object's path, as WMI gives it.</summary>
        Public Overrides Function ToString() As String
            Return "\\LOCALHOST\" & Scope & ":" & Path
        End Function

        Private Function Bind(laptop As Machine) As MachineSection
            Dim m As Match = Regex.Match(Path, "^(\w+)\.(\w+)=['""]?(.*?)['""]?$")
            If Not m.Success Then Throw New ManagementException("Invalid object path: " & Path)
            Dim instance As MachineSection = laptop.Find("wmi " & Scope & " " & m.Groups(1).Value).FirstOrDefault(Function(s) String.Equals(s.GetValue(m.Groups(2).Value), m.Groups(3).Value, StringComparison.OrdinalIgnoreCase))
            If instance Is Nothing Then Throw New ManagementException("Not found: " & Path)
            Return instance
        End Function
    End Class

    Public Class ManagementObjectSearcher
        Private ReadOnly Scope As String
        Private ReadOnly Query As String

        Public Sub New(scope As String, queryString As String)
            Me.Scope = scope
            Query = queryString
        End Sub

        ''' <summary>Runs the one query form the program uses: SELECT * FROM Class [WHERE Prop=value].</summary>
        Public Function [Get]() As ManagementObjectCollection
            Dim m As Match = Regex.Match(Query, "^\s*SELECT\s+\*\s+FROM\s+(\w+)(?:\s+WHERE\s+(\w+)\s*=\s*['""]?(.*?)['""]?)?\s*$", RegexOptions.IgnoreCase)
            If Not m.Success Then Throw New ManagementException("Invalid query: " & Query)
            Dim result As New ManagementObjectCollection()
            For Each instance In New Machine().Find("wmi " & Scope & " " & m.Groups(1).Value)
                If m.Groups(2).Success AndAlso Not String.Equals(instance.GetValue(m.Groups(2).Value), m.Groups(3).Value, StringComparison.OrdinalIgnoreCase) Then Continue For
                result.Items.Add(New ManagementObject(Scope, m.Groups(1).Value, instance))
            Next
            Return result
        End Function
    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable

        Friend ReadOnly Items As New List(Of ManagementObject)

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function
    End Class

End Namespace
