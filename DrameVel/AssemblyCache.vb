Friend NotInheritable Class AssemblyCache : Implements IContextProvider

#Region " Private context "

   Private ReadOnly _streamKey As String
   Private ReadOnly _primaryFile As System.IO.FileInfo
   Private ReadOnly _frameworkType As UShort
   Private ReadOnly _createDate As Date
   Private ReadOnly _executingAssembly As Reflection.Assembly
   Private _flags As OptionFlags
   Private _record As DataRecord
   Private _count As Integer

#End Region

#Region " Constructor "

   Public Sub New(ByVal frameworkType As UShort, ByVal createDate As Date, ByVal executingAssembly As Reflection.Assembly)
      If createDate = Date.MinValue Then Throw New ArgumentException(StringResources2.GetString(-1982332626))
      If executingAssembly Is Nothing Then Throw New ArgumentNullException(StringResources2.GetString(-1982297428))
      _frameworkType = frameworkType
      _createDate = createDate
      _executingAssembly = executingAssembly
      _streamKey = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982297383), StringResources2.GetString(-1982332479))
      _primaryFile = FileHelper.FindPrimaryFile(_executingAssembly.Location)
   End Sub

#End Region

#Region " Context "

   Public Function GetFlags() As OptionFlags Implements IContextProvider.GetFlags
      Return _flags
   End Function

   Public Function GetInfo() As DataRecord Implements IContextProvider.GetInfo
      Return _record
   End Function

   Public Function GetCount() As Integer Implements IContextProvider.GetCount
      Return _count
   End Function

   Public Function GetSource() As ConfigurationSource Implements IContextProvider.GetSource
      Return CType(ResourceLoader.GetInstance().bcy(ResourceLoader.GetResourceStream(), "", New Object() {Me}), ConfigurationSource)
   End Function

#End Region

#Region " Constructed data "

   Private Sub ProcessEntries(ByVal dataTypes As ProfileRecord)
      _flags = OptionFlags.None
      _record = Nothing
      _count = 0
      For Each dt As ModuleTimestamp In dataTypes.GetEntries
         _flags = HostCallWrapper.ResolveCode(_flags, dt, _createDate)
         If dt.Identifier = _frameworkType Then
            _record = CacheFactory.CreateFromSourceAndDate(dataTypes, dt.Timestamp) : HostCallWrapper.NotifyRange(_record, dt.Timestamp, _createDate)
            If FlagExtensions.AllFlagsSet(_record.GetKind, New StatusFlags() {StatusFlags.Bit2, StatusFlags.Bit1, StatusFlags.Bit21}) Then
               FileHelper.WriteTimestampStream(_primaryFile, _record, _streamKey)
            End If
            _count = HostCallWrapper.ConvertDateToInt(_record.GetCreatedAt)
         End If
      Next
   End Sub

#End Region

End Class
