' Keeps a hidden shell item undecoded: TryRead stores the item's entire byte array, header
' included, in Data, whatever the version.
Imports RENLAVO.Utilities.Extensions
Imports RENLAVO.Utilities.Serialization.PropertyStore
Imports System.ComponentModel
Imports Newtonsoft.Json

Namespace Shell
Partial Public Class HiddenItem2C
    Inherits HiddenItem

    Public Sub New(shellId As HiddenItemId, encoding As System.Text.Encoding)
        MyBase.New(shellId, Nothing, encoding)
    End Sub

    Public ReadOnly Property Data As Byte()

    ''' <summary>
    ''' No parsing happens, so False comes back only if reading the bytes throws.
    ''' </summary>
    Public Overrides Function TryRead() As Boolean
        Try

            _Data = _hiddenItemId.Data

            Return True

        Catch
            Return False
        End Try
    End Function

End Class

End Namespace
