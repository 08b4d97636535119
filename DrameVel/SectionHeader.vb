' Reads a section header from a binary stream and records where it started, its record type, a
' trailer size and a 16-byte digest, all exposed through getters. A read failure or an unexpected
' layout sets the error flag instead of propagating.
Imports RENLAVO.Utilities
Imports System.IO

Friend NotInheritable Class SectionHeader
	Implements IBinaryReadable

	Public Function GetIsValid() As Boolean
		Return Me._isValid
	End Function

	Public Function GetRecordType() As Integer
		Return _recordType
	End Function

	Public Function GetHasError() As Boolean
		Return _hasError
	End Function

	Public Function GetTrailerSize() As Integer
		Return _trailerSize
	End Function

	Public Function GetStartPosition() As Int64
		Return _startPosition
	End Function

	Public Function GetDigest() As Byte()
		Return _digest
	End Function

	Public Function GetExtraCount() As Integer
		Return (_extraCount)
	End Function

	Public Sub ReadFrom(ByVal reader As BinaryReader) Implements IBinaryReadable.ReadFrom


		Try
			Me._startPosition = reader.BaseStream.Position
			_recordType = reader.ReadInt32()

			' If the first Int32 is not type 1 or 2, one further Int32 is tried as the type and
			' the start position moves with it; there is no third attempt.
			If Not Me.IsKnownType(_recordType) Then
				Me._startPosition = reader.BaseStream.Position
				_recordType = reader.ReadInt32()
			End If

			If Me.IsKnownType(_recordType) Then
				_extraCount = reader.ReadInt32()
				' Only a zero count leads on to the trailer fields, and validity then depends on
				' the terminator being consumed after the digest.
				If _extraCount = 0 Then
					_trailerSize = reader.ReadInt32()
					_digest = reader.ReadBytes(16)
					_isValid = SignedFileHeader.TryConsumeTerminator(reader)
				Else
					_hasError = True
				End If
			Else
				_hasError = True
			End If

		Catch ex As Exception
			' Read exceptions, such as a stream that ends early, are logged and turned into the
			' error flag, so callers only need to check GetHasError.
			Serilog.Log.Error(ex, StringResources2.GetString(-1982290018))
			_hasError = True
		End Try
	End Sub

	Public Overrides Function ToString() As String
		Return String.Format(StringResources2.GetString(-1982289993), (Not GetHasError()))
	End Function

	Private Function IsKnownType(ByVal value As Integer) As Boolean
		If (Me._recordType = 1) OrElse (Me._recordType = 2) Then
			Return True
		End If
		Return False
	End Function

	Private _isValid As Boolean
	Private _recordType As Integer
	Private _hasError As Boolean

	Private _trailerSize As Integer
	Private _startPosition As Int64
	Private _digest As Byte()
	Private _extraCount As Integer
End Class
