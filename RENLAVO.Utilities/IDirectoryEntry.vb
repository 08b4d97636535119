' Describes a directory record through read-only properties, so an implementation must fill its
' state itself, with Read taking it from a stream; the child, sibling and sector values are plain
' Integer IDs.
Imports System.IO
Imports RENLAVO.Utilities.OLE

Friend Interface IDirectoryEntry
    ReadOnly Property ChildID As Integer
    ReadOnly Property CLSID As Guid
    ReadOnly Property ColorFlag As DEColor
    ReadOnly Property DateCreated As DateTime
    ReadOnly Property DateModified As DateTime
    ReadOnly Property IsPropertySet As Boolean
    ReadOnly Property LeftSiblingID As Integer
    ReadOnly Property Name As String
    ReadOnly Property RightSiblingID As Integer
    ReadOnly Property SectorID As Integer
    ReadOnly Property State As Integer
    ReadOnly Property StreamLength As Long
    Sub Read(ByVal stream As Stream)
    Function GetPropertySetName() As String
End Interface
