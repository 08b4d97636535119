Imports RENLAVO.Utilities

Friend NotInheritable Class CacheFactory

   ''' <summary>
   ''' Factory method to be used.
   ''' </summary>
   Friend Shared Function CreateDefault() As DataRecord
      Return CType(ResourceLoader.GetInstance().bcy(ResourceLoader.GetResourceStream(), "", Nothing), DataRecord)
   End Function

   ''' <summary>
   ''' Factory method to be used.
   ''' </summary>
   Friend Shared Function CreateFromKeyAndDate(ByVal frameworkType As EntryHeader, ByVal createDate As Date) As DataRecord
      Return CType(ResourceLoader.GetInstance().bcy(ResourceLoader.GetResourceStream(), "", New Object() {frameworkType, createDate}), DataRecord)
   End Function

   ''' <summary>
   ''' Factory method to be used.
   ''' </summary>
   Friend Shared Function CreateFromSourceAndDate(ByVal dataType As ProfileRecord, ByVal createDate As Date) As DataRecord
      Return CType(ResourceLoader.GetInstance().bcy(ResourceLoader.GetResourceStream(), "", New Object() {dataType, createDate}), DataRecord)
   End Function

End Class
