' Captures the identity of a shell root item: its type byte, the folder byte at data index 1 and,
' for any type other than a file-system directory, the class identifier built from the sixteen
' bytes that follow.
Namespace Shell
    Public Class ItemRootFolder
        Private _clsId As Guid
        Private ReadOnly _id As Byte
        Private ReadOnly _folderId As Byte
        Public Sub New(item As ItemID)
            _id = CByte(item.Type)
            _folderId = item.Data(1)
            ' Directory items skip the CLSID read, so ClsId stays Guid.Empty. Other types need
            ' Data to hold at least 18 bytes, or the copy loop throws.
            If item.Type <> ItemIDType.FsDirectory Then
                Dim array(15) As Byte
                For i As Integer = 0 To 15
                    array(i) = item.Data(i + 2)
                Next
                _clsId = New Guid(array)
            End If
        End Sub
        Public ReadOnly Property ClsId As Guid
            Get
                Return _clsId
            End Get
        End Property
        Public ReadOnly Property Id As Byte
            Get
                Return _id
            End Get
        End Property
        Public ReadOnly Property FolderId As Byte
            Get
                Return _folderId
            End Get
        End Property
        Public Overrides Function ToString() As String
            Return String.Format(StringTable.qj(177660105), Id, FolderId, ClsId)
        End Function
        Public Function GetDisplayName() As String
            Return StringTable.qj(177660047)
        End Function
    End Class
End Namespace
