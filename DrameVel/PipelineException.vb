' Exception that carries an optional integer error code alongside the message and inner exception.
' The code is 0 when a constructor without it is used, and GetErrorCode and SetErrorCode read and
' change it later.
Option Compare Binary
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization

<Serializable>
Friend NotInheritable Class PipelineException : Inherits Exception

    Private _errNumber As Integer = 0

    Public Sub New()
    End Sub

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Public Sub New(ByVal message As String, ByVal errNumber As Integer)
        MyBase.New(message)
        _errNumber = errNumber
    End Sub

    Public Sub New(ByVal message As String, inner As Exception, ByVal errNumber As Integer)
        MyBase.New(message, inner)
        _errNumber = errNumber
    End Sub

    Public Sub New(ByVal message As String, inner As Exception)
        MyBase.New(message, inner)
    End Sub

    ''' <summary>
    ''' Restores only the base exception data; GetObjectData is not overridden, so the error code is
    ''' not serialized and reads 0 afterwards.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Function GetErrorCode() As Integer
        Return _errNumber
    End Function

    Public Sub SetErrorCode(ByVal errNumber As Integer)
        _errNumber = errNumber
    End Sub
End Class
