' Builds, once in the shared constructor, a lookup from known-folder GUIDs to display names by
' reflecting over this class's public shared Guid fields and reading each field's
' DisplayNameAttribute.
Imports RENLAVO.Utilities.Attributes
Imports System.Reflection

Namespace Shell
    Public NotInheritable Class KnownFolder
        Private Shared ReadOnly _folders As Dictionary(Of Guid, String) = New Dictionary(Of Guid, String)
        Shared Sub New()
            Dim fields() As FieldInfo = GetType(KnownFolder).GetFields(BindingFlags.Static Or BindingFlags.Public)

            For Each fld As FieldInfo In fields
                If fld.FieldType Is GetType(Guid) Then
                    Dim id As Guid = CType(fld.GetValue(Nothing), Guid)
                    ' Each public shared Guid field must carry DisplayNameAttribute and a distinct
                    ' value. A missing attribute or a duplicate key makes the shared constructor
                    ' throw, and the class then fails to initialise.
                    Dim disp As DisplayNameAttribute = CType(fld.GetCustomAttribute(GetType(DisplayNameAttribute)), DisplayNameAttribute)

                    _folders.Add(id, disp.Name)
                End If
            Next
        End Sub
        ''' <summary>
        ''' Returns the live dictionary, so changes made through it alter what GetDisplayName finds.
        ''' </summary>
        Public Shared ReadOnly Property Folders As Dictionary(Of Guid, String)
            Get
                Return _folders
            End Get
        End Property
        Public Shared Function GetDisplayName(folderId As Guid) As String
            Dim val As String = String.Empty

            If Not _folders.TryGetValue(folderId, val) Then
                Return String.Format(StringTable.qj(177660033), folderId)
            Else
                Return val
            End If
        End Function
    End Class
End Namespace
