''' <summary>
''' Internal contracts for a pull model: a provider hands out a data source, and a typed enumerator
''' is a resettable source whose GetValue shadows the Object-returning version with one that returns
''' T.
''' </summary>
Friend Interface IDataSource
    Function IsValid() As Boolean
    Function GetValue() As Object
    Sub Refresh()
End Interface

Friend Interface IDataSourceProvider
    Function GetSource() As IDataSource
End Interface

Friend Interface IResettable
    Sub Reset()
End Interface

Friend Interface ITypedSequence(Of T)
    Inherits IDataSourceProvider

    Function GetEnumerator() As ITypedEnumerator(Of T)
End Interface

Friend Interface ITypedEnumerator(Of T)
    Inherits IDataSource, IResettable

    Shadows Function GetValue() As T
End Interface
