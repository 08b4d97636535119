Imports Serilog

''' <summary>
''' Recognises reserved entry names
''' </summary>
''' <remarks></remarks>
Friend NotInheritable Class ReservedNameFilter

    ''' <summary>
    ''' Set of the reserved names
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared m_names As New NameSet()

    ''' <summary>
    ''' Checks if the name is a reserved name
    ''' </summary>
    ''' <param name="name"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function IsReservedName(ByVal name As String) As Boolean
        ' Null or empty names are never reserved, and they do not trigger loading of the name set.
        Dim result As Boolean
        If String.IsNullOrEmpty(name) Then
            result = False
        Else
            result = m_names.Matches(name)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Checks if the name of the entry is a reserved name
    ''' </summary>
    ''' <param name="values"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function IsReservedEntry(ByVal values As Dictionary(Of Integer, Object)) As Boolean
        Dim value As Object = Nothing
        ' Key 4 holds the entry name. If the key is missing or its value is Nothing, the result is
        ' False.
        If values.TryGetValue(4, value) Then
            If value IsNot Nothing Then
                Dim name As String = CStr(value)
                Dim is_reserved As Boolean = IsReservedName(name)
                If Not is_reserved Then
                    ' Only names that are not reserved are logged.
                    Log.Debug(StringResources2.GetString(-1982302205), name)
                End If
                Return is_reserved
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Lazily loaded, case insensitive set of names
    ''' </summary>
    ''' <remarks></remarks>
    Private NotInheritable Class NameSet

        ''' <summary>
        ''' True when the names are loaded
        ''' </summary>
        ''' <remarks></remarks>
        Private m_initialized As Boolean

        ''' <summary>
        ''' Names
        ''' </summary>
        ''' <remarks></remarks>
        Private ReadOnly m_names As HashSet(Of String)

        Public Sub New()
            ' The set compares ordinally and ignores case, so names differing only in case count
            ' as one.
            m_names = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        End Sub

        Public Function Matches(ByVal name As String) As Boolean
            EnsureLoaded()
            Dim result As Boolean
            ' StartsWith with a single string argument compares case sensitively using the current
            ' culture. This prefix test therefore differs from the ordinal, case insensitive set
            ' lookup.
            If name.StartsWith(StringResources2.GetString(-1982300355)) Then
                result = True
            Else
                result = m_names.Contains(name)
            End If
            Return result
        End Function

        Private Sub EnsureLoaded()
            ' The flag is checked again inside the lock, so LoadNames runs once even if two
            ' callers pass the outer check together. The flag is set only after every name has
            ' been added.
            If Not m_initialized Then
                ' The lock is on this private instance, which is the only NameSet and is held in a
                ' shared field.
                SyncLock Me
                    If Not m_initialized Then
                        LoadNames()
                        m_initialized = True
                    End If
                End SyncLock
            End If
        End Sub

        Private Sub LoadNames()
            ' Add on this HashSet ignores a name that is already present in any case, so repeated
            ' entries do not fail.
            m_names.Add(StringResources2.GetString(-1982300381))
            m_names.Add(StringResources2.GetString(-1982300330))
            m_names.Add(StringResources2.GetString(-1982300299))
            m_names.Add(StringResources2.GetString(-1982301038))
            m_names.Add(StringResources2.GetString(-1982301055))
            m_names.Add(StringResources2.GetString(-1982300996))
            m_names.Add(StringResources2.GetString(-1982300967))
            m_names.Add(StringResources2.GetString(-1982300980))
            m_names.Add(StringResources2.GetString(-1982300941))
            m_names.Add(StringResources2.GetString(-1982301155))
            m_names.Add(StringResources2.GetString(-1982301172))
            m_names.Add(StringResources2.GetString(-1982301178))
            m_names.Add(StringResources2.GetString(-1982301144))
            m_names.Add(StringResources2.GetString(-1982301092))
            m_names.Add(StringResources2.GetString(-1982301114))
            m_names.Add(StringResources2.GetString(-1982301081))
            m_names.Add(StringResources2.GetString(-1982300781))
            m_names.Add(StringResources2.GetString(-1982300797))
            m_names.Add(StringResources2.GetString(-1982300751))
            m_names.Add(StringResources2.GetString(-1982300766))
            m_names.Add(StringResources2.GetString(-1982300736))
            m_names.Add(StringResources2.GetString(-1982300685))
            m_names.Add(StringResources2.GetString(-1982300699))
            m_names.Add(StringResources2.GetString(-1982300921))
            m_names.Add(StringResources2.GetString(-1982300835))
            m_names.Add(StringResources2.GetString(-1982300802))
            m_names.Add(StringResources2.GetString(-1982301552))
            m_names.Add(StringResources2.GetString(-1982301509))
            m_names.Add(StringResources2.GetString(-1982301524))
            m_names.Add(StringResources2.GetString(-1982301474))
            m_names.Add(StringResources2.GetString(-1982301502))
            m_names.Add(StringResources2.GetString(-1982301458))
            m_names.Add(StringResources2.GetString(-1982301684))
            m_names.Add(StringResources2.GetString(-1982301650))
            m_names.Add(StringResources2.GetString(-1982301611))
            m_names.Add(StringResources2.GetString(-1982301578))
            m_names.Add(StringResources2.GetString(-1982301283))
            m_names.Add(StringResources2.GetString(-1982301253))
            m_names.Add(StringResources2.GetString(-1982301268))
            m_names.Add(StringResources2.GetString(-1982301230))
            m_names.Add(StringResources2.GetString(-1982301190))
            m_names.Add(StringResources2.GetString(-1982301411))
            m_names.Add(StringResources2.GetString(-1982301381))
            m_names.Add(StringResources2.GetString(-1982301352))
            m_names.Add(StringResources2.GetString(-1982301356))
            m_names.Add(StringResources2.GetString(-1982301373))
            m_names.Add(StringResources2.GetString(-1982301343))
            m_names.Add(StringResources2.GetString(-1982302063))
            m_names.Add(StringResources2.GetString(-1982302074))
            m_names.Add(StringResources2.GetString(-1982302025))
            m_names.Add(StringResources2.GetString(-1982302043))
            m_names.Add(StringResources2.GetString(-1982302004))
            m_names.Add(StringResources2.GetString(-1982301967))
            m_names.Add(StringResources2.GetString(-1982301972))
        End Sub

    End Class

End Class
