' Turns a Guid into a display name through one shared resolver, which runs its loading step once
' under a lock before the first lookup and falls back to a StringTable string for Guids it lacks.
Namespace Shell
    Partial Public Class GuidMap
        Public Const UnknownMap As String = "Unknown"

        Private Shared ReadOnly resolver As New NameResolver

        Public Shared Function GetDisplayName(id As Guid) As String
            Return resolver.ResolveName(id)
        End Function

        Partial Private NotInheritable Class NameResolver
            Private ReadOnly akl As Dictionary(Of Guid, String)
            Private loaded As Boolean

            Public Sub New()
                akl = New Dictionary(Of Guid, String)
            End Sub

            Friend Function ResolveName(id As Guid) As String
                EnsureLoaded()

                Dim name As String = String.Empty
                If Not akl.TryGetValue(id, name) Then
                    Return StringTable.qj(178189000)
                Else
                    Return name
                End If
            End Function

            Private Sub EnsureLoaded()
                If Not loaded Then
                    SyncLock Me
                        ' Checked again inside the lock so a thread that waited for another to
                        ' finish loading skips akp.
                        If Not loaded Then
                            akp()

                            ' Set only after akp returns, so if akp throws, the next lookup
                            ' retries.
                            loaded = True
                        End If
                    End SyncLock
                End If
            End Sub
        End Class
    End Class
End Namespace
