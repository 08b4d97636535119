' Writes a timestamped text log through its StreamWriter base and, when the file has no content
' yet, starts it with a header describing the run. The constructor stores the start time, a
' DataRecord, two counts and a StatusFlags level before PrepareFile runs, because the header reads
' all of them. WriteLine prefixes the current timestamp, while the title block and WriteSection's
' body call the base WriteLine to skip it.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Text
Imports RENLAVO.Utilities.Extensions
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Friend NotInheritable Class LogWriter
    Inherits StreamWriter

#Region " Properties and Vars "

    Private ReadOnly xstartTime As DateTime
    Private ReadOnly miniLog As DataRecord
    Private ReadOnly lgh As Integer
    Private ReadOnly ldc As Integer
    Private ReadOnly Loglevel As StatusFlags

#End Region

#Region " Overloaded CTor"

    Public Sub New(ByVal st As DateTime,
                    ByVal s As String,
                    ByVal mlog As DataRecord,
                    ByVal hist As Integer,
                    ByVal del As Integer,
                    ByVal ll As StatusFlags)

        MyBase.New(s)
        xstartTime = st
        MyBase.AutoFlush = True
        miniLog = mlog
        lgh = hist
        ldc = del
        Loglevel = ll
        PrepareFile(s)
    End Sub

#End Region

#Region " Public Methods "

    Public Overrides Sub WriteLine(ByVal value As String)
        MyBase.WriteLine(AddLineHeader(value))
        Flush()
    End Sub

    Public Sub WriteSection(ByVal value As String)
        value = value.Replace(StringResources2.GetString(-1982310535), String.Empty)
        ' Only the localized marker line carries a timestamp; the section text and the blank lines
        ' around it are written raw through MyBase.
        WriteLine(ResourceStrings12.LocalizedString123())
        MyBase.WriteLine()
        MyBase.WriteLine(value)
        MyBase.WriteLine()
        MyBase.Flush()
    End Sub
#End Region

#Region " Private Methods "

    Private Sub PrepareFile(ByVal s As String)
        ' This runs after the base constructor has opened the file, so it sees the file as that
        ' open left it; only a missing or zero-length file gets the header.
        If ((File.Exists(s) AndAlso New FileInfo(s).Length <= 0)) OrElse Not File.Exists(s) Then
            PrepareNew()
        End If
    End Sub

    Private Sub PrepareNew()
        Dim xsv = String.Format(ResourceStrings12.LocalizedString012(), DateTime.Now.Year, AppInfo.GetProductText())
        _BlockStart(xsv)

        WriteLine(String.Format(ResourceStrings12.LocalizedString001(), xstartTime.ToString(StringResources2.GetString(-1982297156))))
        ' When the flag is set, only the lgh count is written; otherwise the history and deletion
        ' lines are written instead, never both.
        If Loglevel.HasFlag(NativeInvoker.GetHandle(-46975525322739)) Then
            LogLevelInfo()
        Else
            LogHistory()
            LogDelete()
        End If

        WriteLine(ResourceStrings12.LocalizedString011())
        WriteLine(RENLAVO.Utilities.EnvironmentHelper.GetOperatingSystemInfo())
        Flush()
    End Sub

    Private Sub LogDelete()
        Select Case ldc
            Case < 0
                WriteLine(String.Format(ResourceStrings12.LocalizedString081(), miniLog.GetCreatedAt().ToString(StringResources2.GetString(-1982297156))))
            Case 1 To 90
                WriteLine(String.Format(ResourceStrings12.LocalizedString080(), miniLog.GetCreatedAt().ToString(StringResources2.GetString(-1982297156))))
                WriteLine(String.Format(ResourceStrings12.LocalizedString082(), ldc))
            Case Else
                WriteLine(String.Format(ResourceStrings12.LocalizedString080(), miniLog.GetCreatedAt().ToString(StringResources2.GetString(-1982297156))))
        End Select
    End Sub

    Private Sub LogHistory()
        WriteLine(String.Format(ResourceStrings12.LocalizedString079(), miniLog.GetDescription()))

        WriteLine(String.Format(ResourceStrings12.LocalizedString076(), miniLog.GetName()))

        WriteLine(String.Format(ResourceStrings12.LocalizedString077(), miniLog.GetOwner()))
    End Sub

    Private Sub LogLevelInfo()
        WriteLine(String.Format(ResourceStrings12.LocalizedString078(), lgh))
    End Sub

    Private Function AddLineHeader(ByVal line As String) As String
        Dim result As String = TimestampFormatter.GetCurrentTimestamp()
        ' PadRight to Length + 2 appends exactly two spaces, so a 19-character timestamp becomes
        ' 21 characters before the text.
        Return String.Concat(result.PadRight(result.Length + 2), line)
    End Function

    Private Sub _BlockStart(ByVal block As String)
        MyBase.WriteLine(block)
        ' block.Count counts characters, giving a dash underline as long as the title line.
        MyBase.WriteLine(New String("-"c, block.Count))
        MyBase.WriteLine()
    End Sub

#End Region

End Class
