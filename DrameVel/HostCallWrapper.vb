''' <summary>
''' Hands AssemblyCache's licence-record steps to the hidden code runner, as ReflectionInvoker
''' does.
''' </summary>
Friend NotInheritable Class HostCallWrapper

    Friend Shared Function ResolveCode(flags As OptionFlags, entry As ModuleTimestamp, createDate As Date) As OptionFlags
        Return CType(ResourceLoader.GetInstance().bcy(ResourceLoader.GetResourceStream(), "", New Object() {flags, entry, createDate}), OptionFlags)
    End Function

    Friend Shared Sub NotifyRange(record As DataRecord, timestamp As Date, createDate As Date)
        ResourceLoader.GetInstance().aty(ResourceLoader.GetResourceStream(), "", New Object() {record, timestamp, createDate})
    End Sub

    Friend Shared Function ConvertDateToInt(value As Date) As Integer
        Return CInt(ResourceLoader.GetInstance().bcy(ResourceLoader.GetResourceStream(), "", New Object() {value}))
    End Function

End Class
