Option Strict On
Option Explicit On

Imports RENLAVO.Utilities.Extensions

Friend NotInheritable Class EntryValidator

    Friend Shared Function ValidateEntries(ByVal n As Dictionary(Of Integer, Object)) As Boolean
        ' The first failing entry returns False. Keys not listed below are accepted unchecked, and
        ' an empty dictionary returns True.
        For Each kvp As KeyValuePair(Of Integer, Object) In n
            ' A key with no matching ot member still converts and simply matches no Case.
            Dim k = CType(kvp.Key, ot)
            Select Case k
                Case ot.RelativeBlockId, ot.ObjectName
                    If Not RowValidator.IsValidName(CStr(kvp.Value)) Then Return False

                Case ot.BreakerOffset
                    If Not RowValidator.IsValidKind(CLng(kvp.Value)) Then Return False

                Case ot.ContainerOffset
                    If CLng(kvp.Value) < 0 Then Return False

                Case ot.CMPTimestamp, ot.AUDTimestamp, ot.DBTimestamp
                    If Not RowValidator.IsValidTimestamp(CLng(kvp.Value)) Then Return False

            End Select
        Next

        Return True
    End Function

End Class
