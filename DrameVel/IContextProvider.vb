''' <summary>
''' Exposes four getters that return option flags, a data record, a count and a configuration
''' source.
''' </summary>
Interface IContextProvider
    Function GetFlags() As OptionFlags
    Function GetInfo() As DataRecord
    Function GetCount() As Integer
    Function GetSource() As ConfigurationSource
End Interface
