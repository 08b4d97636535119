' Parses a recycle bin data hidden item. Items under 290 bytes are rejected up front. Version 0
' hands the payload after the header to RecycleDataEntry, and TryRead succeeds only if that entry
' reads. Other versions keep raw bytes in Data and succeed.
Imports System.IO
Imports RENLAVO.Utilities.Extensions
Imports Newtonsoft.Json

Namespace Shell
Public Class HiddenItemRecycleBinData
    Inherits HiddenItem

    Public Sub New(shellId As HiddenItemId, encoding As System.Text.Encoding)
        MyBase.New(shellId, Nothing, encoding)
    End Sub

    Private _recycleDataEntry As RecycleDataEntry
    Public ReadOnly Property RecycleDataEntry As RecycleDataEntry
        Get
            Return Me._recycleDataEntry
        End Get
    End Property

    Private _data As Byte()
    <JsonProperty(NullValueHandling:=NullValueHandling.Ignore)>
    Public ReadOnly Property Data As Byte()
        Get
            Return Me._data
        End Get
    End Property

    Public Overrides Function TryRead() As Boolean
        Try
            ' This check runs before any reading, so a short item leaves both RecycleDataEntry and
            ' Data as Nothing.
            If Me._hiddenItemId.Size < 290 Then
                Return False
            End If

            Using br As New BinaryReader(Me._hiddenItemId.Data.ToMemoryStream())
                br.Skip(8)
                Select Case Me._version
                    Case 0
                        ' The entry is given the payload length without the 8-byte header; for
                        ' example, a 300-byte item gives 292.
                        Dim entry As New RecycleDataEntry(Me._encoding, Me._hiddenItemId.Size - 8)

                        If entry.TryRead(br) Then
                            Me._recycleDataEntry = entry
                            Return True
                        Else
                            Return False
                        End If
                    Case Else
                        Me._data = Me._hiddenItemId.Data
                End Select
            End Using
            Return True
        Catch
            Return False
        End Try
    End Function

End Class
End Namespace
