''' <summary>
''' Why a job cannot run. The validator names the cause (FileError, CreateFolderError,
''' EnumerateSearchAreaError) and the window reads the side it lies on (Input, Output, Other), so
''' each cause shares its value with its side and with the job status of that side.
''' </summary>
Friend Enum ErrorKind2 As Integer
    None = 0
    NoError = None
    Input = 1
    InputError = Input
    FileError = Input
    Output = 2
    OutputError = Output
    CreateFolderError = Output
    Other = 3
    EnumerateSearchAreaError = Other
    Unknown = 4
End Enum
