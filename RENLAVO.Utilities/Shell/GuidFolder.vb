' Pairs a class identifier with a display name, and fills Description from GuidMap.GetDisplayName
' when the object is constructed. Both properties stay writable afterwards, so a later ClsId
' change leaves Description as it was.
Namespace Shell
<DebuggerDisplay("Description = {Description}, ClsId = {ClsId}")>
Public Class GuidFolder
    Private _guid As Guid
    Private _description As String

    Public Sub New(id As Guid)
        Me.ClsId = id
        Me.Description = GuidMap.GetDisplayName(id)
    End Sub

    Public Property ClsId As Guid
        Get
            Return _guid
        End Get
        Set(Value As Guid)
            _guid = Value
        End Set
    End Property

    Public Property Description As String
        Get
            Return _description
        End Get
        Set(Value As String)
            _description = Value
        End Set
    End Property

End Class

End Namespace
