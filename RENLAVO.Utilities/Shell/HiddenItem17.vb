' Keeps a hidden item's bytes unparsed; TryRead stores the HiddenItemId's Data array as Data.
Namespace Shell
    Public Class HiddenItem17
        Inherits HiddenItem

        Public Sub New(shellId As HiddenItemId, encoding As System.Text.Encoding)
            MyBase.New(shellId, Nothing, encoding)
        End Sub

        Private _data As Byte()
        Public ReadOnly Property Data As Byte()
            Get
                Return _data
            End Get
        End Property

        ''' <summary>
        ''' Returns False only if reading Data throws; Data has no JSON null handling, so it
        ''' serializes as null before a read.
        ''' </summary>
        Public Overrides Function TryRead() As Boolean
            Try
                Me._data = _hiddenItemId.Data
                Return True
            Catch
                Return False
            End Try
        End Function

    End Class
End Namespace
