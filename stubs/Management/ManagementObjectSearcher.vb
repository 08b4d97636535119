' Stand-in for WMI's ManagementObjectSearcher, ManagementObjectCollection and ManagementObject (System.Management), which do not answer under Mono: a query of the form "select * from <class> [where <property> = <value>]" in root\cimv2 is answered from the instances BlockDevices reads from this machine.

Public Class ManagementObjectSearcher

    Private ReadOnly _scope As String
    Private ReadOnly _queryString As String

    ''' <summary>
    ''' Without a scope, WMI's default namespace root\cimv2 is asked.
    ''' </summary>
    Public Sub New(queryString As String)
        Me.New("root\cimv2", queryString)
    End Sub

    Public Sub New(scope As String, queryString As String)
        _scope = scope
        _queryString = queryString
    End Sub

    ''' <summary>
    ''' Each call reads the devices again, as each WMI query does. Another namespace, a class this
    ''' machine has no instances of, or a query of another form gives an empty collection.
    ''' </summary>
    Public Function [Get]() As ManagementObjectCollection
        Dim found As New List(Of ManagementObject)
        Dim query As Match = Regex.Match(If(_queryString, String.Empty), "^\s*select\s+\*\s+from\s+(\w+)(?:\s+where\s+(\w+)\s*=\s*'?([^']*?)'?)?\s*$", RegexOptions.IgnoreCase)
        If query.Success AndAlso If(_scope, String.Empty).EndsWith("root\cimv2", StringComparison.OrdinalIgnoreCase) Then
            For Each instance As ManagementObject In BlockDevices.GetInstances(query.Groups(1).Value)
                If Not query.Groups(2).Success OrElse String.Equals(Convert.ToString(instance(query.Groups(2).Value)), query.Groups(3).Value, StringComparison.OrdinalIgnoreCase) Then
                    found.Add(instance)
                End If
            Next
        End If
        Return New ManagementObjectCollection(found)
    End Function

End Class

''' <summary>
''' The instances a query returned.
''' </summary>
Public Class ManagementObjectCollection
    Implements IEnumerable

    Private ReadOnly _instances As List(Of ManagementObject)

    Friend Sub New(instances As List(Of ManagementObject))
        _instances = instances
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return _instances.Count
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return _instances.GetEnumerator()
    End Function

End Class

''' <summary>
''' One WMI instance: its class, its object path and its property values.
''' </summary>
Public Class ManagementObject

    Private ReadOnly _properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

    Friend Sub New(className As String, path As String)
        Me.ClassName = className
        Me.Path = path
    End Sub

    Friend ReadOnly Property ClassName As String

    ''' <summary>
    ''' The object path, as WMI's __PATH: \\HOST\root\cimv2:Class.DeviceID="…".
    ''' </summary>
    Friend ReadOnly Property Path As String

    ''' <summary>
    ''' A property this machine does not tell is Nothing, as WMI gives a null value.
    ''' </summary>
    Default Public Property Item(propertyName As String) As Object
        Get
            Dim value As Object = Nothing
            _properties.TryGetValue(propertyName, value)
            Return value
        End Get
        Friend Set(value As Object)
            _properties(propertyName) = value
        End Set
    End Property

    ''' <summary>
    ''' The instances of relatedClass that an association instance (Antecedent, Dependent) links to
    ''' this one.
    ''' </summary>
    Public Function GetRelated(relatedClass As String) As ManagementObjectCollection
        Dim instances As List(Of ManagementObject) = BlockDevices.GetInstances(Nothing)
        Dim found As New List(Of ManagementObject)
        For Each association As ManagementObject In instances
            Dim other As String = Nothing
            If Path IsNot Nothing AndAlso Path.Equals(association("Antecedent")) Then
                other = CStr(association("Dependent"))
            ElseIf Path IsNot Nothing AndAlso Path.Equals(association("Dependent")) Then
                other = CStr(association("Antecedent"))
            End If
            If other IsNot Nothing Then
                found.AddRange(instances.Where(Function(instance) instance.Path = other AndAlso String.Equals(instance.ClassName, relatedClass, StringComparison.OrdinalIgnoreCase)))
            End If
        Next
        Return New ManagementObjectCollection(found)
    End Function

End Class
