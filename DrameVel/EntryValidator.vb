' Checks a record dictionary whose integer keys are read as BucketRecordKey values, applying a
' RowValidator test or a sign check to names, kind, container offset and timestamps; keys with no
' check pass unexamined.
Option Strict On
Option Explicit On

Imports RENLAVO.Utilities.Extensions

Friend NotInheritable Class EntryValidator

    Friend Shared Function ValidateEntries(ByVal n As Dictionary(Of Integer, Object)) As Boolean
        ' The first failing entry returns False at once, and an empty dictionary returns True. A
        ' value that CStr or CLng cannot convert throws instead of failing.
        For Each kvp As KeyValuePair(Of Integer, Object) In n
            ' A key with no matching BucketRecordKey member still converts and simply matches no Case.
            Dim k = CType(kvp.Key, BucketRecordKey)
            Select Case k
                Case BucketRecordKey.RelativeBlockId, BucketRecordKey.ObjectName
                    If Not RowValidator.IsValidName(CStr(kvp.Value)) Then Return False

                Case BucketRecordKey.BreakerOffset
                    If Not RowValidator.IsValidKind(CLng(kvp.Value)) Then Return False

                Case BucketRecordKey.ContainerOffset
                    If CLng(kvp.Value) < 0 Then Return False

                Case BucketRecordKey.CMPTimestamp, BucketRecordKey.AUDTimestamp, BucketRecordKey.DBTimestamp
                    If Not RowValidator.IsValidTimestamp(CLng(kvp.Value)) Then Return False

            End Select
        Next

        Return True
    End Function

End Class
