' Defines a fixed column layout, a trial-state store kept in a current-user registry subkey, a few
' modal dialog helpers, and a reader that pulls one section's payload and trailing 32 bytes out of
' a binary stream. TableSchemaBuilder2 registers all its columns once, from its constructor, so
' the order of the AddColumn calls fixes each column's position. LicenseTokenStore reads two
' timestamped tokens and a keyed hash from the registry while it is being constructed. Callers
' then replace these values in memory, and nothing reaches the registry until SaveState is called.
' ModuleChecksumReader gets all of its data from a single ReadFrom call, so its getters return
' defaults until that call has run.
Imports RENLAVO.Utilities
Imports RENLAVO.Utilities.Extensions

''' <summary>
''' Builds a schema of 22 columns whose names come from resource ids. Each column lists the serial
''' types it accepts, and some also set a min and max value.
''' </summary>
Friend NotInheritable Class TableSchemaBuilder2
    Inherits TableSchema3

#Region "Members"

    ''' <summary>
    ''' Reused as a scratch slot while each column is configured; after initialization it still
    ''' holds the last column added.
    ''' </summary>
    Private m_field As ColumnDefinition

#End Region  'Members

#Region "Constructors"

    Public Sub New()
        MyBase.New(6, 4096)

        SetSortKey(5)

        ' Runs after the base constructor and the sort key, so every instance gets the same
        ' columns in the same order.
        InitializeFields()
    End Sub

#End Region  'Constructors

#Region "Initializer"

    ''' <summary>
    ''' For each column: create the definition, add its allowed serial types in the order written,
    ''' set any bounds, then append it with AddColumn. The first constructor argument is True for
    ''' every column except the last two.
    ''' </summary>
    Private Sub InitializeFields()
        Dim field As ColumnDefinition

        ' Only this first column is built through the local variable and calls SetDefault(False);
        ' every later column is built directly on m_field.
        field = New ColumnDefinition(True, StringResources2.GetString(-1982323902))
        field.SetDefault(False)
        m_field = field
        m_field.GetValues().Add(SerialType.Integer64)
        AddColumn(m_field)

        ' This column and the next two accept only String, with bounds 0 to 8185.
        m_field = New ColumnDefinition(True, StringResources2.GetString(-1982323849))
        m_field.GetValues().Add(SerialType.String)
        m_field.SetMinValue(0L)
        m_field.SetMaxValue(8185L)
        AddColumn(m_field)

        m_field = New ColumnDefinition(True, StringResources2.GetString(-1982324691))
        m_field.GetValues().Add(SerialType.String)
        m_field.SetMinValue(0L)
        m_field.SetMaxValue(8185L)
        AddColumn(m_field)

        m_field = New ColumnDefinition(True, StringResources2.GetString(-1982323868))
        m_field.GetValues().Add(SerialType.String)
        m_field.SetMinValue(0L)
        m_field.SetMaxValue(8185L)
        AddColumn(m_field)

        m_field = New ColumnDefinition(True, StringResources2.GetString(-1982316550))
        m_field.GetValues().Add(SerialType.String)
        m_field.SetMinValue(0L)
        m_field.SetMaxValue(8185L)
        AddColumn(m_field)

        m_field = New ColumnDefinition(True, StringResources2.GetString(-1982324720))
        m_field.GetValues().Add(SerialType.String)
        ' This is the only column that calls SetEnabled(True), and it also accepts Blob, which is
        ' added after the flag is set.
        m_field.SetEnabled(True)
        m_field.GetValues().Add(SerialType.Blob)
        m_field.SetMinValue(0L)
        m_field.SetMaxValue(8185L)
        AddColumn(m_field)

        m_field = New ColumnDefinition(True, StringResources2.GetString(-1982324591))
        m_field.GetValues().Add(SerialType.String)
        ' Unlike the earlier String columns, the lower bound here is 1 rather than 0.
        m_field.SetMinValue(1L)
        m_field.SetMaxValue(8185L)
        AddColumn(m_field)

        ' From here on, columns set no bounds and accept only integer and constant serial types.
        ' The order of the types varies between columns and is kept exactly as written.
        m_field = New ColumnDefinition(True, StringResources2.GetString(-1982324598))
        m_field.GetValues().Add(SerialType.Integer64)
        m_field.GetValues().Add(SerialType.Constant0)
        AddColumn(m_field)

        m_field = New ColumnDefinition(True, StringResources2.GetString(-1982324458))
        m_field.GetValues().Add(SerialType.Constant0)
        m_field.GetValues().Add(SerialType.Constant1)
        AddColumn(m_field)

        m_field = New ColumnDefinition(True, StringResources2.GetString(-1982324474))
        m_field.GetValues().Add(SerialType.Constant0)
        m_field.GetValues().Add(SerialType.Constant1)
        AddColumn(m_field)

        m_field = New ColumnDefinition(True, StringResources2.GetString(-1982324520))
        m_field.GetValues().Add(SerialType.Integer64)
        m_field.GetValues().Add(SerialType.Constant0)
        AddColumn(m_field)

        m_field = New ColumnDefinition(True, StringResources2.GetString(-1982324530))
        m_field.GetValues().Add(SerialType.Constant1)
        m_field.GetValues().Add(SerialType.Constant0)
        AddColumn(m_field)

        m_field = New ColumnDefinition(True, StringResources2.GetString(-1982324440))
        m_field.GetValues().Add(SerialType.Constant1)
        m_field.GetValues().Add(SerialType.Constant0)
        AddColumn(m_field)

        m_field = New ColumnDefinition(True, StringResources2.GetString(-1982324509))
        m_field.GetValues().Add(SerialType.Constant1)
        m_field.GetValues().Add(SerialType.Integer8)
        m_field.GetValues().Add(SerialType.Constant0)
        AddColumn(m_field)

        m_field = New ColumnDefinition(True, StringResources2.GetString(-1982324652))
        m_field.GetValues().Add(SerialType.Integer8)
        m_field.GetValues().Add(SerialType.Constant0)
        m_field.GetValues().Add(SerialType.Constant1)
        AddColumn(m_field)

        m_field = New ColumnDefinition(True, StringResources2.GetString(-1982324667))
        m_field.GetValues().Add(SerialType.Constant0)
        m_field.GetValues().Add(SerialType.Constant1)
        m_field.GetValues().Add(SerialType.Integer8)
        AddColumn(m_field)

        ' This is the widest integer column: it accepts both constants plus 8-, 16- and 24-bit
        ' integers.
        m_field = New ColumnDefinition(True, StringResources2.GetString(-1982324631))
        m_field.GetValues().Add(SerialType.Constant0)
        m_field.GetValues().Add(SerialType.Constant1)
        m_field.GetValues().Add(SerialType.Integer8)
        m_field.GetValues().Add(SerialType.Integer16)
        m_field.GetValues().Add(SerialType.Integer24)
        AddColumn(m_field)

        m_field = New ColumnDefinition(True, StringResources2.GetString(-1982324272))
        m_field.GetValues().Add(SerialType.Integer64)
        m_field.GetValues().Add(SerialType.Constant0)
        AddColumn(m_field)

        m_field = New ColumnDefinition(True, StringResources2.GetString(-1982324282))
        m_field.GetValues().Add(SerialType.Constant0)
        m_field.GetValues().Add(SerialType.Constant1)
        m_field.GetValues().Add(SerialType.Integer8)
        AddColumn(m_field)

        m_field = New ColumnDefinition(True, StringResources2.GetString(-1982324248))
        m_field.GetValues().Add(SerialType.Constant0)
        m_field.GetValues().Add(SerialType.Constant1)
        AddColumn(m_field)

        ' The last two columns pass False as the first constructor argument, unlike every earlier
        ' column.
        m_field = New ColumnDefinition(False, StringResources2.GetString(-1982324337))
        m_field.GetValues().Add(SerialType.Constant0)
        m_field.GetValues().Add(SerialType.Constant1)
        AddColumn(m_field)

        m_field = New ColumnDefinition(False, StringResources2.GetString(-1982324311))
        m_field.GetValues().Add(SerialType.Constant0)
        m_field.GetValues().Add(SerialType.Constant1)
        m_field.GetValues().Add(SerialType.Integer8)
        AddColumn(m_field)
    End Sub

#End Region  'Initializer

End Class  'TableSchemaBuilder2


''' <summary>
''' Holds trial state: a start token, a last-seen token, a day allowance, and a keyed hash over both
''' tokens. Everything is loaded from a current-user registry subkey at construction.
''' </summary>
Friend NotInheritable Class LicenseTokenStore

#Region "Fields"

    ''' <summary>
    ''' Reference bytes that IsHashValid compares against the stored hash and that ResetHash assigns
    ''' to it.
    ''' </summary>
    Private ReadOnly m_modelData As Byte()
    Private ReadOnly m_modelSubKeyName As String
    ''' <summary>
    ''' Nothing when the subkey was absent at construction and StartTrial has not created it yet;
    ''' every registry read and write is skipped while it is Nothing.
    ''' </summary>
    Private m_modelSubKey As Microsoft.Win32.RegistryKey
    Private m_limitTimeValueName As String
    Private m_limitDateValueName As String
    Private m_hmacKeyValueName As String
    Private m_hmacKeyData As Byte()
    Private m_limitTime As TimestampedGuid
    Private m_limitDate As TimestampedGuid
    ''' <summary>
    ''' Stays 0 when the decoded text is not an integer, because Integer.TryParse writes 0 on
    ''' failure.
    ''' </summary>
    Private m_limitDays As Integer

#End Region  'Fields

#Region "Constructors"

    ''' <summary>
    ''' Initialize runs here, so the registry has already been read when the constructor returns.
    ''' </summary>
    Public Sub New(modelData As Byte(), modelSubKeyName As String)
        m_modelData = modelData
        m_modelSubKeyName = modelSubKeyName
        Initialize()
    End Sub

#End Region  'Constructors

#Region "Properties"

    Public Function GetFirstToken() As TimestampedGuid
        Return m_limitTime
    End Function

    Public Function GetLastToken() As TimestampedGuid
        Return m_limitDate
    End Function

    Public Function GetRemainingDays() As Integer
        Return GetExecuteDays()
    End Function

    Public Function HasRegistryKey() As Boolean
        Return m_modelSubKey IsNot Nothing
    End Function

    ''' <summary>
    ''' Recomputes the hash over the current tokens and compares it with the stored hash. Changing a
    ''' token without also recomputing m_hmacKeyData makes this return false.
    ''' </summary>
    Public Function VerifyHash() As Boolean
        Dim hmacKey As Byte() = CreateHmacKey()
        Return ByteArrayExtension.IsEqual(m_hmacKeyData, hmacKey)
    End Function

    ''' <summary>
    ''' Returns true in the state ResetHash leaves behind, when the stored hash is the reference
    ''' model bytes.
    ''' </summary>
    Public Function IsHashValid() As Boolean
        Return ByteArrayExtension.IsEqual(m_hmacKeyData, m_modelData)
    End Function

    ''' <summary>
    ''' Returns True only when both tokens' CompareTo against the current UTC time yields exactly
    ''' -1; any other result from either token means not expired. Both tokens must be non-null, or a
    ''' NullReferenceException is thrown.
    ''' </summary>
    Public Function IsExpired() As Boolean
        If -1 <> m_limitTime.CompareTo(DateTime.UtcNow) Then
            Return False

        ElseIf -1 <> m_limitDate.CompareTo(DateTime.UtcNow) Then
            Return False
        Else
        End If

        Return True
    End Function

    Public Function IsNetworkTimeValid() As Boolean
        ' Compares network time with local UTC in either direction: a 26-hour gap fails, while
        ' exactly 25 hours passes.
        If 25 < Math.Abs(EnvironmentHelper.GetNetworkTime().Subtract(DateTime.UtcNow).TotalHours) Then
            Return False
        Else
        End If

        Return True
    End Function

    Public Function HasDaysRemaining() As Boolean
        ' Zero remaining days still counts as true; only negative values fail.
        Return GetRemainingDays() > -1
    End Function

    '使用可能日数を得る。
    Private Function GetExecuteDays() As Integer
        ' Elapsed days are truncated, so a 30-day allowance with 2.9 days elapsed gives 30 - 2 =
        ' 28. Without a start token the result is 0, which HasDaysRemaining still accepts.
        Dim elapsed As TimeSpan
        Dim readDays As Integer
        Dim executeDays As Integer

        If m_limitTime IsNot Nothing Then
            elapsed = DateTime.UtcNow.Subtract(m_limitTime.GetTimestamp())
            readDays = CInt(Math.Truncate(elapsed.TotalDays))
            executeDays = m_limitDays - readDays
        Else
            executeDays = 0
        End If

        Return executeDays
    End Function

#End Region  'Properties

#Region "Functions"

    ''' <summary>
    ''' Hashes the start token's bytes followed by the last token's bytes. Changing this order
    ''' changes the result, so hashes already stored would then fail VerifyHash. When only the last
    ''' token exists, Append receives Nothing as its first argument.
    ''' </summary>
    Private Function CreateHmacKey() As Byte()
        Dim data As Byte() = Nothing

        If m_limitTime IsNot Nothing Then
            data = m_limitTime.ToBytes()
        End If
        If m_limitDate IsNot Nothing Then
            data = ByteArrayExtension.Append(data, m_limitDate.ToBytes())
        End If

        Return RENLAVO.Utilities.Cryptography.Hashing.HMACSHA512(data)
    End Function

    Public Sub StartTrial()
        If Not HasRegistryKey() Then
            ' CreateSubKey opens the subkey if it already exists or creates it otherwise, giving
            ' SaveState a writable key.
            m_modelSubKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(m_modelSubKeyName)
        End If

        ' The start token is one minute earlier than the last token. The hash is recomputed over
        ' both, but nothing is written until SaveState.
        m_limitTime = New TimestampedGuid(DateTime.UtcNow.AddMinutes(-1))
        m_limitDate = New TimestampedGuid(DateTime.UtcNow)
        m_hmacKeyData = CreateHmacKey()
    End Sub

    Public Sub RefreshLastToken()
        ' Moves only the last token to now and rehashes, so VerifyHash stays true for the new
        ' pair.
        m_limitDate = New TimestampedGuid(DateTime.UtcNow)
        m_hmacKeyData = CreateHmacKey()
    End Sub

    'Hmacキーのみインストール直後にして、次回起動で確認させる。
    Public Sub ResetHash()
        ' The stored hash now shares the reference array, and IsHashValid returns true until
        ' StartTrial or RefreshLastToken rehashes.
        m_hmacKeyData = m_modelData
    End Sub

    ''' <summary>
    ''' Writes each value only when it has content, so a null or empty token or hash leaves the
    ''' previously stored registry value unchanged. Exceptions from the registry are caught and
    ''' discarded.
    ''' </summary>
    Public Sub SaveState()
        Try
            If HasRegistryKey() Then
                If m_limitTime IsNot Nothing AndAlso Not m_limitTime.IsEmpty() Then
                    ' Tokens are stored as their ToString text, the same form LoadSubKeyData
                    ' passes back to the string constructor.
                    m_modelSubKey.SetValue(m_limitTimeValueName, m_limitTime.ToString())
                End If
                If m_limitDate IsNot Nothing AndAlso Not m_limitDate.IsEmpty() Then
                    m_modelSubKey.SetValue(m_limitDateValueName, m_limitDate.ToString())
                End If
                If Not ByteArrayExtension.IsNullOrEmpty(m_hmacKeyData) Then
                    ' Storing the value as Binary makes GetValue return Byte(), which is what the
                    ' TryCast in LoadSubKeyData expects.
                    m_modelSubKey.SetValue(m_hmacKeyValueName, m_hmacKeyData, Microsoft.Win32.RegistryValueKind.Binary)
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub Initialize()
        ' The value names and the day count must be decoded before LoadSubKeyData uses them.
        m_limitTimeValueName = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982330872), StringResources2.GetString(-1982330807))
        m_limitDateValueName = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982330442), StringResources2.GetString(-1982332479))
        m_hmacKeyValueName = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982330597), StringResources2.GetString(-1982322940))
        Integer.TryParse(KeyDecryptor.DecryptToString(StringResources2.GetString(-1982330536), StringResources2.GetString(-1982317197)), m_limitDays)

        ' Opens the subkey writable; this is Nothing when the subkey is absent.
        m_modelSubKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(m_modelSubKeyName, True)
        LoadSubKeyData()
    End Sub

    ''' <summary>
    ''' Takes each value only when it has the expected type: String for the tokens, Byte() for the
    ''' hash. A missing or mistyped value leaves its field unchanged. If any read or token parse
    ''' throws, all three fields are cleared together, so a partial load never remains.
    ''' </summary>
    Private Sub LoadSubKeyData()
        Dim timeBuffer As String
        Dim dateBuffer As String
        Dim hmacBuffer As Byte()

        If HasRegistryKey() Then
            Try
                timeBuffer = TryCast(m_modelSubKey.GetValue(m_limitTimeValueName), String)
                If timeBuffer IsNot Nothing Then
                    m_limitTime = New TimestampedGuid(timeBuffer)
                End If
                dateBuffer = TryCast(m_modelSubKey.GetValue(m_limitDateValueName), String)
                If dateBuffer IsNot Nothing Then
                    m_limitDate = New TimestampedGuid(dateBuffer)
                End If
                hmacBuffer = TryCast(m_modelSubKey.GetValue(m_hmacKeyValueName), Byte())
                If hmacBuffer IsNot Nothing Then
                    m_hmacKeyData = hmacBuffer
                End If

            Catch ex As Exception
                m_limitTime = Nothing
                m_limitDate = Nothing
                m_hmacKeyData = Nothing
            End Try
        End If
    End Sub

#End Region  'Functions

End Class  'LicenseTokenStore


''' <summary>
''' Shared dialog helpers; each form is disposed by Using once ShowDialog returns.
''' </summary>
Friend NotInheritable Class MessageDisplay

    Friend Shared Sub ShowLocationMessage(assembly As Reflection.Assembly, messageFormat As String)
        ' The assembly location fills the {0} placeholder and is also used as the caption.
        MessageBox.Show(String.Format(messageFormat, assembly.Location), assembly.Location, MessageBoxButtons.OK, MessageBoxIcon.Hand)
    End Sub

    Friend Shared Sub ShowHostForm()
        Using form As New AboutForm2()
            form.ShowDialog()
        End Using
    End Sub

    Friend Shared Sub ShowInfoForm()
        Using form As New AboutForm()
            form.ShowDialog()
        End Using
    End Sub

    Friend Shared Function ShowErrorDialog(ex As Exception) As Boolean
        Using form As New DiagnosticsReportForm()
            form.SetReportText(ex.ToString())
            ' Returns True only when the dialog closes with Abort; the Using block still disposes
            ' the form after the Return.
            Return form.ShowDialog() = DialogResult.Abort
        End Using
    End Function

End Class  'MessageDisplay


''' <summary>
''' Reads a section's payload and an optional 32-byte trailer as described by a SectionHeader2, then
''' computes a CRC-32 of the payload.
''' </summary>
Friend NotInheritable Class ModuleChecksumReader
    Implements IBinaryReadable

#Region "Members"

    Private m_binaryRawData As Byte()
    Private m_binaryDataCRC As UInt32
    Private m_binarySignature As Byte()
    Private m_tableNode As SectionHeader2

#End Region  'Members

#Region "Constructors"

    Public Sub New(tableNode As SectionHeader2)
        m_tableNode = tableNode
    End Sub

#End Region  'Constructors

#Region "Properties"

    Public Function GetChecksum() As UInt32
        Return m_binaryDataCRC
    End Function

    Public Function GetPayload() As Byte()
        Return m_binaryRawData
    End Function

    ''' <summary>
    ''' Evaluated again on every call against the current payload; it returns false before ReadFrom
    ''' has run.
    ''' </summary>
    Public Function HasValidLength() As Boolean
        Return LoadBinaryRawData()
    End Function

    Public Function GetSignature() As Byte()
        Return m_binarySignature
    End Function

    Public Function ChecksumMatches() As Boolean
        Return m_binaryDataCRC = m_tableNode.GetDataLength()
    End Function

#End Region  'Properties

#Region "Binary Readable"

    Public Sub ReadFrom(reader As IO.BinaryReader) Implements IBinaryReadable.ReadFrom
        ReadRecord(reader, m_tableNode)
    End Sub

    Private Sub ReadRecord(reader As IO.BinaryReader, tableNode As SectionHeader2)
        ' A zero or negative relative size skips both reads, leaving the payload and signature as
        ' Nothing.
        If 0 < tableNode.GetRelativeSize() Then
            reader.BaseStream.Seek(tableNode.ComputeDataOffset(), IO.SeekOrigin.Begin)

            ' The read happens only when the position after Seek is valid and CanRead approves the
            ' full size; otherwise the payload stays unset.
            If -1 < reader.BaseStream.Position AndAlso reader.CanRead(CInt(tableNode.GetRelativeSize())) Then
                m_binaryRawData = reader.ReadBytes(CInt(tableNode.GetRelativeSize()))
            End If

            If (HeaderFlags.FILE_FLAG_SIGNATURE = (tableNode.GetFlags() And HeaderFlags.FILE_FLAG_SIGNATURE)) Then
                'MACの開始位置にシーク
                reader.BaseStream.Seek(tableNode.GetStartOffset() - 32, IO.SeekOrigin.Begin)

                ' The trailer is the 32 bytes that end just before the start offset; for example,
                ' a start offset of 512 gives bytes 480 to 511.
                If -1 < reader.BaseStream.Position AndAlso reader.CanRead(32) Then
                    m_binarySignature = reader.ReadBytes(32)
                End If
            End If
        End If

        ' With no payload, the checksum keeps its previous value, which is 0 at first.
        If Not ByteArrayExtension.IsNullOrEmpty(m_binaryRawData) Then
            Dim checksum As New Crc32()
            m_binaryDataCRC = checksum.ComputeHash(m_binaryRawData)

        Else
        End If
    End Sub

    Private Function LoadBinaryRawData() As Boolean
        'データを読み込んだかどうか
        'サイズが確保されているかどうか
        If ByteArrayExtension.IsNullOrEmpty(m_binaryRawData) OrElse m_binaryRawData.Length < 4 Then
            Return False
        End If

        ' The first four bytes, read as an Int32 in machine byte order, plus 4 must equal the
        ' header's relative size. For example, a 104-byte payload whose first bytes decode to 100
        ' passes.
        Return System.BitConverter.ToInt32(m_binaryRawData, 0) + 4 = m_tableNode.GetRelativeSize()
    End Function

#End Region  'Binary Readable

End Class  'ModuleChecksumReader
