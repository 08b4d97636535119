Imports System.Reflection
Imports System.Text

Public Class DebugHelper

	' Dumps data to the specified folder/file
	Public Shared Sub DumpData(folderName As String, fileName As String, data As Byte())
		If Not IO.Directory.Exists(folderName) Then
			IO.Directory.CreateDirectory(folderName)
		End If
		IO.File.WriteAllBytes(IO.Path.Combine(folderName, fileName), data)
	End Sub
	' Dumps data to the specified folder/file
	Public Shared Sub DumpStream(folderName As String, fileName As String, st As IO.Stream)
		If Not IO.Directory.Exists(folderName) Then
			IO.Directory.CreateDirectory(folderName)
		End If
		Dim outFile As String = IO.Path.Combine(folderName, fileName)
		' Rewinds so the whole stream is copied from any current position; the stream must be
		' seekable, and its position is left at the end.
		st.Seek(0, IO.SeekOrigin.Begin)
		' FileMode.Create overwrites an existing file of the same name.
		Using fs As New IO.FileStream(outFile, IO.FileMode.Create, IO.FileAccess.Write)
			st.CopyTo(fs)
		End Using
	End Sub
	Public Shared Sub DumpBytes(br As IO.BinaryReader, offset As Long, count As Integer, outFile As String)
		' Starts count bytes before offset and reads count + 4, e.g. offset 100 and count 8 give
		' bytes 92 to 103. An offset smaller than count makes the seek fail, and near the end of
		' the stream fewer bytes come back.
		br.BaseStream.Seek(offset - count, System.IO.SeekOrigin.Begin)
		' Hex bytes separated by spaces, followed by " # " and the offset.
		Dim Text As String = System.BitConverter.ToString(br.ReadBytes(count + 4)).Replace("-"c, " "c) & " # " & offset
		Using writer As System.IO.StreamWriter = System.IO.File.AppendText(outFile)
			writer.WriteLine(Text)
		End Using

	End Sub
	Public Shared Sub AppendText(text As String, filePath As String)
		Using writer As System.IO.StreamWriter = System.IO.File.AppendText(filePath)
			writer.WriteLine(text)
		End Using
	End Sub
	Friend Shared Sub AcceptGuid(ByVal id As System.Guid, ByVal value As UInt32)
	End Sub
	Public Shared Function PrintObject(obj As Object) As String
		' The first line uses the object's ToString; every public non-indexed property is then listed
		' by name and value.
		If obj Is Nothing Then Return "<null>"
		Dim props As PropertyInfo() = obj.GetType().GetProperties()
		Dim sb As New StringBuilder()
		sb.AppendLine(String.Format("---Dump of object {0}", obj))
		For Each p As PropertyInfo In props
			If p.GetIndexParameters().Length > 0 Then Continue For
			sb.AppendLine(String.Format("    {0}: {1}", p.Name, p.GetValue(obj, Nothing)))
		Next
		Return sb.ToString
	End Function
	Public Shared Function GetLogName(Optional prefix As String = "Debug") As String
		' The timestamp is 18 digits of local time down to ten-thousandths of a second, so two
		' calls within the same tick give the same name.
		Dim result As String = "{0}_{1:yyyyMMddHHmmssffff}.txt"
		Return String.Format(result, prefix, DateTime.Now)
	End Function
	Public Shared Function GetErrorLogName() As String
		' One name per local calendar day, so every call on the same day returns the same file.
		Return String.Format("Errors_{0:yyyy_MM_dd}.log", DateTime.Now)
	End Function
	''' <summary>
	''' Returns the Full Path of the Debug File based on the export folder and Optional Prefix; this will also create the directory
	''' </summary>
	''' <param name="exportFolder">Folder to use as the base folder. should not be empty</param>
	''' <param name="prefix">First part of the filename to use as a prefix</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetLogFullPath(exportFolder As String, Optional prefix As String = "Debug") As String
		' Null or empty throws; a whitespace-only folder passes this check.
		If String.IsNullOrEmpty(exportFolder) Then Throw New ArgumentException(String.Format("GetLogFullPath failed because {0} was not provided", NameOf(exportFolder)), NameOf(exportFolder))
		' Only the folder is created here; the file itself is not.
		If Not IO.Directory.Exists(exportFolder) Then IO.Directory.CreateDirectory(exportFolder)
		Dim debugName As String = GetLogName(prefix)

		Return IO.Path.Combine(exportFolder, debugName)
	End Function

End Class
