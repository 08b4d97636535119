' Turns a hidden item id into the HiddenItem subclass that decodes its kind of block, using the
' id's Id value as the only selector. The caller supplies the id and a text encoding and receives
' an object that has not parsed anything yet. The caller must then call TryRead on that object to
' fill its properties. The readers shown here skip an 8-byte header, branch on the block version,
' and keep the raw bytes in Data when they cannot decode the block.
Imports System.Text

Namespace Shell
''' <summary>
''' Holds no state, so GetHiddenItem gives the same result for the same id whenever it is called.
''' </summary>
Public NotInheritable Class HiddenItemFactory

    ''' <summary>
    ''' Picks the reader class from the id. Every branch passes the same id and encoding on
    ''' unchanged, and parsing is left to the returned object.
    ''' </summary>
    Public Shared Function GetHiddenItem(hiddenItemId As HiddenItemId, encoding As Encoding) As HiddenItem

        ' Any id without its own case gets HiddenItemUnknown, so an unrecognised id still yields
        ' an object.
        Select Case hiddenItemId.Id
            ' Standard Shell Items
            Case HiddenId.Empty
                ' For version 0, a 14-byte block keeps only raw bytes, while a longer block yields
                ' LongName read from offset 10.
                Return New HiddenItemEmpty(hiddenItemId, encoding)
            Case HiddenId.UrlFragment
                Return New HiddenItemUrlFragment(hiddenItemId, encoding)
            Case HiddenId.UrlQuery
                Return New HiddenItemUrlQuery(hiddenItemId, encoding)
            Case HiddenId.Juntion
                Return New HiddenItemJunction(hiddenItemId, encoding)
            Case HiddenId.IdFolderEx
                ' Blocks under 20 bytes make its TryRead return False, and from version 7 it also
                ' reads an MftReference at offset 20.
                Return New HiddenItemFolderEx(hiddenItemId, encoding)
            Case HiddenId.DocFindData
                ' In version 0 it reads 16 fixed bytes after the header, and reads a nested
                ' ItemIDList into Parent only when more than 2 bytes remain.
                Return New HiddenItemDocFindData(hiddenItemId, encoding)
            Case HiddenId.Personalized
                Return New HiddenItemPersonalized(hiddenItemId, encoding)
            Case HiddenId.Recycle2
                Return New HiddenItemRecycle(hiddenItemId, encoding)
            Case HiddenId.RecycleBinData
                Return New HiddenItemRecycleBinData(hiddenItemId, encoding)
            Case HiddenId.RecycleBinOriginal
                Return New HiddenItemRecycleBinOriginal(hiddenItemId, encoding)
            Case HiddenId.ParentFolder
                Return New HiddenItemParentFolder(hiddenItemId, encoding)
            Case HiddenId.StartPaneData
                Return New HiddenItemStartPaneData(hiddenItemId, encoding)
            Case HiddenId.NavigateMarker
                Return New HiddenItemNavigateMarker(hiddenItemId, encoding)

            ' From here, ids named BeefXXXX map to classes named by the last two hex digits of
            ' that name.
            Case HiddenId.Beef000E
                Return New HiddenItem0E(hiddenItemId, encoding)
            Case HiddenId.Beef0010
                Return New HiddenItem10(hiddenItemId, encoding)
            Case HiddenId.Beef0013
                Return New HiddenItem13(hiddenItemId, encoding)
            Case HiddenId.Uri
                Return New HiddenItemUri(hiddenItemId, encoding)
            Case HiddenId.Beef0016
                Return New HiddenItem16(hiddenItemId, encoding)
            Case HiddenId.Beef0017
                Return New HiddenItem17(hiddenItemId, encoding)
            Case HiddenId.Beef0019
                Return New HiddenItem19(hiddenItemId, encoding)
            Case HiddenId.Beef001A
                Return New HiddenItem1A(hiddenItemId, encoding)
            Case HiddenId.Beef001B
                Return New HiddenItem1B(hiddenItemId, encoding)
            Case HiddenId.Beef001D
                Return New HiddenItem1D(hiddenItemId, encoding)
            Case HiddenId.Beef001E
                Return New HiddenItem1E(hiddenItemId, encoding)
            Case HiddenId.Beef0021
                Return New HiddenItem21(hiddenItemId, encoding)
            Case HiddenId.Beef0024
                Return New HiddenItem24(hiddenItemId, encoding)
            Case HiddenId.Beef0025
                Return New HiddenItem25(hiddenItemId, encoding)
            Case HiddenId.Beef0026
                Return New HiddenItem26(hiddenItemId, encoding)
            Case HiddenId.Beef0027
                Return New HiddenItem27(hiddenItemId, encoding)
            ' Blocks under 12 bytes fail with Data left Nothing, and version 0 reads a 16-bit
            ' attribute value at offset 8.
            Case HiddenId.FileAttributes
                Return New HiddenItemFileAttributes(hiddenItemId, encoding)
            Case HiddenId.Beef002B
                Return New HiddenItem2B(hiddenItemId, encoding)
            Case HiddenId.Beef002C
                Return New HiddenItem2C(hiddenItemId, encoding)
            ' Cases are tested in order and the first match wins, so a new case for a value
            ' already listed above would never be reached.
            Case Else
                Return New HiddenItemUnknown(hiddenItemId, encoding)

        End Select

    End Function

End Class
End Namespace
