''' <summary>
''' Joins ICaseRecord and IStatusReporter and adds a settable Long address and an Integer priority.
''' </summary>
Interface IAddressable
    Inherits ICaseRecord, IStatusReporter
    Property Address As Long
    Property Priority As Integer
End Interface
