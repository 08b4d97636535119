' Keeps settings as name and value attributes of member elements in an XML file under the user's
' application-data folder, inside CompanyFolder and a folder named from the entry assembly and its
' major version. Construction resolves the path and writes an empty skeleton if the file is
' missing; each later read or write reloads the whole file, so changes made by other instances are
' seen. Typed getters store and return the default when a key is missing or does not parse. A
' named mutex serializes file access, and when the XML fails to parse, the file is deleted and
' recreated empty.
#Region ":: module options"

Option Explicit On
Option Strict On

#End Region

#Region ":: referenced namespaces"
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Threading
Imports System.Xml
#End Region

Namespace Configuration
    Public Class XmlConfig
        ''' <summary>
        ''' Being named, this mutex is shared with other processes that open the same name.
        ''' </summary>
        Private Shared ReadOnly s_mutex As New Mutex(False, "DD_XmlConfig")
        Private m_settingsFilePath As String
        Private m_productFolder As String
#Region ":: constructor"
        ''' <summary>
        ''' Construction does disk I/O: the path is resolved and the file is created if missing, so
        ''' file-system errors surface here.
        ''' </summary>
        Public Sub New()
            m_settingsFilePath = String.Empty
            m_productFolder = String.Empty
            InitializeSettingsFile()
        End Sub
#End Region

#Region ":: methods"
        Public Function GetBoolean(keyName As String) As Boolean
            Return GetBoolean(keyName, False)
        End Function
        ''' <summary>
        ''' The first read of a new key writes the default into the file, and an unparseable stored
        ''' value is overwritten by it. The file is loaded once for the existence test and again for
        ''' parsing.
        ''' </summary>
        Public Function GetBoolean(keyName As String, defaultValue As Boolean) As Boolean
            If ReadString(keyName) Is Nothing Then
                SetValue(keyName, defaultValue)
                Return defaultValue
            End If
            Dim result As Boolean
            ' Convert.ToString gives True or False, which Boolean.TryParse reads back ignoring
            ' case, so stored booleans round-trip.
            If Boolean.TryParse(ReadString(keyName), result) Then
                Return result
            End If
            SetValue(keyName, defaultValue)
            Return defaultValue
        End Function
        Public Function GetInt32(keyName As String) As Integer
            Return GetInt32(keyName, 0)
        End Function
        ''' <summary>
        ''' A value outside Integer's range also fails TryParse. Example: a stored 3000000000
        ''' returns and stores defaultValue.
        ''' </summary>
        Public Function GetInt32(keyName As String, defaultValue As Integer) As Integer
            If ReadString(keyName) Is Nothing Then
                SetValue(keyName, defaultValue)
                Return defaultValue
            End If
            Dim result As Integer
            If Integer.TryParse(ReadString(keyName), result) Then
                Return result
            End If
            SetValue(keyName, defaultValue)
            Return defaultValue
        End Function
        Public Function GetInt64(keyName As String) As Long
            Return GetInt64(keyName, 0)
        End Function
        Public Function GetInt64(keyName As String, defaultValue As Long) As Long
            If ReadString(keyName) Is Nothing Then
                SetValue(keyName, defaultValue)
                Return defaultValue
            End If
            Dim result As Long
            If Long.TryParse(ReadString(keyName), result) Then
                Return result
            End If
            SetValue(keyName, defaultValue)
            Return defaultValue
        End Function
        Public Function GetString(keyName As String) As String
            Return GetString(keyName, String.Empty)
        End Function
        ''' <summary>
        ''' Any stored string, the empty one included, comes back unchanged; only a missing member
        ''' makes the default be written.
        ''' </summary>
        Public Function GetString(keyName As String, defaultValue As String) As String
            Dim value As String = ReadString(keyName)
            If value Is Nothing Then
                SetValue(keyName, defaultValue)
                Return defaultValue
            End If
            Return value
        End Function
        Public Function GetUInt32(keyName As String) As UInteger
            Return GetUInt32(keyName, 0)
        End Function
        ''' <summary>
        ''' A stored negative such as -1 fails unsigned parsing and is replaced by the default.
        ''' </summary>
        Public Function GetUInt32(keyName As String, defaultValue As UInteger) As UInteger
            If ReadString(keyName) Is Nothing Then
                SetValue(keyName, defaultValue)
                Return defaultValue
            End If
            Dim result As UInteger
            If UInteger.TryParse(ReadString(keyName), result) Then
                Return result
            End If
            SetValue(keyName, defaultValue)
            Return defaultValue
        End Function
        Public Function GetUInt64(keyName As String) As ULong
            Return GetUInt64(keyName, 0)
        End Function
        Public Function GetUInt64(keyName As String, defaultValue As ULong) As ULong
            If ReadString(keyName) Is Nothing Then
                SetValue(keyName, defaultValue)
                Return defaultValue
            End If
            Dim result As ULong
            If ULong.TryParse(ReadString(keyName), result) Then
                Return result
            End If
            SetValue(keyName, defaultValue)
            Return defaultValue
        End Function
        ''' <summary>
        ''' Convert.ToString turns Nothing into an empty string, so a Nothing default is stored as
        ''' an empty value.
        ''' </summary>
        Public Sub SetValue(keyName As String, value As Object)
            SetString(keyName, Convert.ToString(value))
        End Sub
        ''' <summary>
        ''' Runs before each read and write, so a file deleted in between is recreated; the path
        ''' itself is computed only once.
        ''' </summary>
        Private Sub InitializeSettingsFile()
            Try
                If String.IsNullOrEmpty(m_settingsFilePath) Then
                    m_settingsFilePath = GetSettingsFileFullName()
                End If
                If Not File.Exists(m_settingsFilePath) Then
                    CreateSettingsFile()
                End If
            Catch
                Throw
            End Try
        End Sub
        ''' <summary>
        ''' Rechecks the file after taking the mutex, so only one racing instance writes the
        ''' skeleton; the early Return still passes through Finally. The empty members element is
        ''' where SetString appends new settings.
        ''' </summary>
        Private Sub CreateSettingsFile()
            Try
                s_mutex.WaitOne()
                If File.Exists(m_settingsFilePath) Then Return
                Dim _directoryName As String = Path.GetDirectoryName(m_settingsFilePath)
                If Not Directory.Exists(_directoryName) Then
                    Directory.CreateDirectory(_directoryName)
                End If
                Using _streamWriter As New StreamWriter(m_settingsFilePath, False, Encoding.UTF8)
                    _streamWriter.WriteLine("<?xml version=""1.0"" encoding=""utf-8""?>")
                    _streamWriter.WriteLine("<doc>")
                    _streamWriter.WriteLine("  <assembly>")
                    _streamWriter.WriteLine("  </assembly>")
                    _streamWriter.WriteLine("  <members>")
                    _streamWriter.WriteLine("  </members>")
                    _streamWriter.WriteLine("</doc>")
                End Using
            Catch
                Throw
            Finally
                s_mutex.ReleaseMutex()
            End Try
        End Sub
        ''' <summary>
        ''' Also sets m_productFolder. Example: entry assembly App at version 3.2 gives App-3.0 and
        ''' the path ApplicationData, CompanyFolder, App-3.0, Settings.xml.
        ''' </summary>
        Private Function GetSettingsFileFullName() As String
            Dim _assembly As Assembly = Assembly.GetEntryAssembly
            m_productFolder = String.Format("{0}-{1}.0", _assembly.GetName.Name, _assembly.GetName.Version.Major)
            Dim _filePath As String = Path.Combine(
                {Path.Combine(
                    {Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)}),
                        CompanyFolder, m_productFolder, "Settings.xml"})
            Return _filePath
        End Function
        ''' <summary>
        ''' Returns the value of the first member anywhere in the document named keyName, or
        ''' Nothing. On malformed XML the file is reset to the skeleton and Nothing is returned, so
        ''' the calling getter writes its default into the fresh file.
        ''' </summary>
        Private Function ReadString(keyName As String) As String
            Dim result As String = Nothing
            Dim _node As XmlNode
            InitializeSettingsFile()
            Dim _xmlDocument As New XmlDocument
            Try
                s_mutex.WaitOne()
                Using _fileStream As New FileStream(m_settingsFilePath, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite)
                    _xmlDocument.Load(_fileStream)
                End Using
                _node = _xmlDocument.DocumentElement.SelectSingleNode(String.Format("//member[@name=""{0}""]", keyName))
                If _node IsNot Nothing Then
                    result = _node.Attributes.GetNamedItem("value").Value
                End If
            Catch _xmlEx As XmlException
                ' Runs with the mutex held; the WaitOne inside CreateSettingsFile succeeds because
                ' the owning thread can take a Mutex again. Its release leaves this thread's hold
                ' for the Finally below.
                DeleteSettingsFile()
            Catch
                Throw
            Finally
                s_mutex.ReleaseMutex()
            End Try
            Return result
        End Function
        Private Sub DeleteSettingsFile()
            Try
                Dim _file As String = m_settingsFilePath
                File.Delete(_file)
                InitializeSettingsFile()
            Catch
                Throw
            End Try
        End Sub
        ''' <summary>
        ''' Updates the first matching member or appends a new one, then saves the whole document.
        ''' If the root lacks members, a name element goes under assembly and members is appended to
        ''' the root first. On malformed XML the file is reset and the value is not stored.
        ''' </summary>
        Private Sub SetString(keyName As String, value As String)
            InitializeSettingsFile()
            Dim _xmlDocument As New XmlDocument
            Dim _node As XmlNode
            Dim _memberElement As XmlElement
            Try
                s_mutex.WaitOne()
                ' The stream closes when the Using block ends, so Save can reopen the same path
                ' for writing.
                Using _fileStream As New FileStream(m_settingsFilePath, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite)
                    _xmlDocument.Load(_fileStream)
                End Using
                _memberElement = CType(_xmlDocument.DocumentElement.SelectSingleNode(String.Format("//member[@name=""{0}""]", keyName)), XmlElement)
                If _memberElement IsNot Nothing Then
                    _memberElement.Attributes.GetNamedItem("value").Value = value
                Else
                    _memberElement = _xmlDocument.CreateElement("member")
                    _memberElement.SetAttribute("name", keyName)
                    _memberElement.SetAttribute("value", value)
                    _node = _xmlDocument.DocumentElement.SelectSingleNode("members")
                    If _node Is Nothing Then
                        _node = _xmlDocument.DocumentElement.SelectSingleNode("assembly")
                        _node.AppendChild(_xmlDocument.CreateElement("name"))
                        _node = _xmlDocument.DocumentElement.AppendChild(_xmlDocument.CreateElement("members"))
                    End If
                    _node.AppendChild(_memberElement)
                End If
                _xmlDocument.Save(m_settingsFilePath)
            Catch _xmlEx As XmlException
                DeleteSettingsFile()
            Catch
                Throw
            Finally
                s_mutex.ReleaseMutex()
            End Try
        End Sub
#End Region

#Region ":: properties"
        ''' <summary>
        ''' Fixed folder placed between the application-data folder and ProductFolder in the
        ''' settings path.
        ''' </summary>
        Public ReadOnly Property CompanyFolder As String
            Get
                Return "GalroRix"
            End Get
        End Property
        Public ReadOnly Property FilePath As String
            Get
                Return m_settingsFilePath
            End Get
        End Property
        ''' <summary>
        ''' Empty until construction builds the path; after that it holds the entry assembly name, a
        ''' hyphen, its major version and .0.
        ''' </summary>
        Public ReadOnly Property ProductFolder As String
            Get
                Return m_productFolder
            End Get
        End Property
#End Region

    End Class
End Namespace
