''' <summary>
''' Names and patterns of the recent file list: the setting keys (LastFn0 to LastFn6), the menu
''' number that is cut from a caption ("&amp;1 "), and the shortening of a long path to its root
''' folder and its last folder and file name.
''' </summary>
Friend NotInheritable Class CsConst

    Friend Const LastFn As String = "LastFn"
    Friend Const CleanPath As String = "^&\d+\s+"
    Friend Const LastFileName As String = "^([^\\/]*[\\/][^\\/]+[\\/]).*([\\/][^\\/]+[\\/][^\\/]+)$"
    Friend Const ReplFName As String = "$1...$2"

End Class
