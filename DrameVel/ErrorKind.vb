''' <summary>
''' The dictionary keys of the disk record that DictionarySectionReader reads, as named in its error
''' reports. A key without a member of its own is reported by number.
''' </summary>
Friend Enum ErrorKind
    HeaderLength = 2
End Enum
