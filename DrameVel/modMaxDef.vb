' Declares three column layouts and two plain holder classes, one for version numbers and one for
' a segment's enabled flag, offset and length. Each layout subclasses TableSchema3, passes two
' numbers to the base constructor, in two cases sets a sort key, and then registers its columns
' one at a time. Each column is a ColumnDefinition with a flag, a name looked up in
' StringResources2 and the SerialType values it accepts. String and blob columns also get a
' minimum and maximum through SetMinValue and SetMaxValue. Columns reach AddColumn in the order
' written, and every layout is fully built inside its constructor, so a new instance is complete
' when returned.
#Region "Record Definitions"

''' <summary>
''' Layout of thirteen columns whose first column accepts only SerialType.Null and is the only one
''' here given SetDefault(True). The other twelve mix small integer widths, the two constants, three
''' strings and one blob.
''' </summary>
Friend NotInheritable Class ModuleTableLayout2
    Inherits TableSchema3

    ''' <summary>
    ''' Scratch reference reused for every column built in setupDefinitions. After construction it
    ''' still points at the last ColumnDefinition added, so anything done through it later acts on
    ''' that registered column.
    ''' </summary>
    Private tmpFieldDef As ColumnDefinition

    ''' <summary>
    ''' The base constructor always runs first, so setupDefinitions calls AddColumn on an
    ''' initialised TableSchema3, and all columns exist by the time New returns.
    ''' </summary>
    Public Sub New()
        MyBase.New(1, 4096)
        setupDefinitions()
    End Sub

    ''' <summary>
    ''' Every block sets up a column in full (name, accepted types, bounds) before passing it to
    ''' AddColumn, so each column is registered already configured.
    ''' </summary>
    Private Sub setupDefinitions()

        ' A separate local receives SetDefault(True) before the scratch field takes it over. This
        ' column accepts Null and no other serial type.
        Dim firstFieldDef As New ColumnDefinition(True, StringResources2.GetString(-1982323334))
        firstFieldDef.SetDefault(True)
        tmpFieldDef = firstFieldDef
        tmpFieldDef.GetValues().Add(SerialType.Null)
        AddColumn(tmpFieldDef)

        ' This column and the next accept the same four values, Constant1 through Integer24.
        ' Constant0 is not among them, unlike the three columns that follow.
        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982323427))
        tmpFieldDef.GetValues().Add(SerialType.Constant1)
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Integer16)
        tmpFieldDef.GetValues().Add(SerialType.Integer24)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982323447))
        tmpFieldDef.GetValues().Add(SerialType.Constant1)
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Integer16)
        tmpFieldDef.GetValues().Add(SerialType.Integer24)
        AddColumn(tmpFieldDef)

        ' Accepts only the two constant serial types: no integer width and no Null.
        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982280001))
        tmpFieldDef.GetValues().Add(SerialType.Constant0)
        tmpFieldDef.GetValues().Add(SerialType.Constant1)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982280019))
        tmpFieldDef.GetValues().Add(SerialType.Constant0)
        tmpFieldDef.GetValues().Add(SerialType.Constant1)
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Integer16)
        tmpFieldDef.GetValues().Add(SerialType.Integer24)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982279969))
        tmpFieldDef.GetValues().Add(SerialType.Constant0)
        tmpFieldDef.GetValues().Add(SerialType.Constant1)
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Integer16)
        tmpFieldDef.GetValues().Add(SerialType.Integer24)
        AddColumn(tmpFieldDef)

        ' The next two columns accept the same six values: Null, the integer widths up to
        ' Integer24, and both constants.
        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982279999))
        tmpFieldDef.GetValues().Add(SerialType.Null)
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Integer16)
        tmpFieldDef.GetValues().Add(SerialType.Integer24)
        tmpFieldDef.GetValues().Add(SerialType.Constant0)
        tmpFieldDef.GetValues().Add(SerialType.Constant1)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982279952))
        tmpFieldDef.GetValues().Add(SerialType.Null)
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Integer16)
        tmpFieldDef.GetValues().Add(SerialType.Integer24)
        tmpFieldDef.GetValues().Add(SerialType.Constant0)
        tmpFieldDef.GetValues().Add(SerialType.Constant1)
        AddColumn(tmpFieldDef)

        ' Same as the two before except that Constant0 is not accepted.
        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982279956))
        tmpFieldDef.GetValues().Add(SerialType.Null)
        tmpFieldDef.GetValues().Add(SerialType.Constant1)
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Integer16)
        tmpFieldDef.GetValues().Add(SerialType.Integer24)
        AddColumn(tmpFieldDef)

        ' The three string columns all accept Null, share the maximum 134217721, and differ only
        ' in the minimum passed to SetMinValue: 0, 1 and 10.
        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982280163))
        tmpFieldDef.GetValues().Add(SerialType.Null)
        tmpFieldDef.GetValues().Add(SerialType.String)
        tmpFieldDef.SetMinValue(0)
        tmpFieldDef.SetMaxValue(134217721)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982323422))
        tmpFieldDef.GetValues().Add(SerialType.Null)
        tmpFieldDef.GetValues().Add(SerialType.String)
        tmpFieldDef.SetMinValue(1)
        tmpFieldDef.SetMaxValue(134217721)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982323375))
        tmpFieldDef.GetValues().Add(SerialType.Null)
        tmpFieldDef.GetValues().Add(SerialType.String)
        tmpFieldDef.SetMinValue(10)
        tmpFieldDef.SetMaxValue(134217721)
        AddColumn(tmpFieldDef)

        ' The only blob column in this layout, accepting Null or a blob with bounds 100 and 8185.
        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982280177))
        tmpFieldDef.GetValues().Add(SerialType.Null)
        tmpFieldDef.GetValues().Add(SerialType.Blob)
        tmpFieldDef.SetMinValue(100)
        tmpFieldDef.SetMaxValue(8185)
        AddColumn(tmpFieldDef)

    End Sub

End Class

''' <summary>
''' Layout of fifteen columns with a sort key of 3. As in the module layout, the first column
''' accepts only Null and carries SetDefault(True).
''' </summary>
Friend NotInheritable Class TypeDefTableLayout
    Inherits TableSchema3

    ''' <summary>
    ''' Same scratch-field pattern as the module layout: it ends up referencing the last column
    ''' added.
    ''' </summary>
    Private tmpFieldDef As ColumnDefinition

    Public Sub New()
        MyBase.New(2, 4096)
        ' The sort key is set while no columns have been added yet, because setupDefinitions runs
        ' after it.
        SetSortKey(3)
        setupDefinitions()
    End Sub

    Private Sub setupDefinitions()

        Dim firstFieldDef As New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        firstFieldDef.SetDefault(True)
        tmpFieldDef = firstFieldDef
        tmpFieldDef.GetValues().Add(SerialType.Null)
        AddColumn(tmpFieldDef)

        ' Unlike the module layout's string columns, these two accept String only, with no Null.
        ' They differ in the maximum bound: 134217721 here and 1048569 in the next.
        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982320734))
        tmpFieldDef.GetValues().Add(SerialType.String)
        tmpFieldDef.SetMinValue(0)
        tmpFieldDef.SetMaxValue(134217721)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982324142))
        tmpFieldDef.GetValues().Add(SerialType.String)
        tmpFieldDef.SetMinValue(0)
        tmpFieldDef.SetMaxValue(1048569)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982321768))
        tmpFieldDef.GetValues().Add(SerialType.Constant0)
        tmpFieldDef.GetValues().Add(SerialType.Constant1)
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Integer16)
        tmpFieldDef.GetValues().Add(SerialType.Integer24)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982321782))
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Integer16)
        tmpFieldDef.GetValues().Add(SerialType.Constant0)
        tmpFieldDef.GetValues().Add(SerialType.Constant1)
        AddColumn(tmpFieldDef)

        ' Accepts Integer8 or Integer64 but none of the widths between them, plus Constant0.
        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982321732))
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Integer64)
        tmpFieldDef.GetValues().Add(SerialType.Constant0)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982321758))
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Constant0)
        tmpFieldDef.GetValues().Add(SerialType.Constant1)
        AddColumn(tmpFieldDef)

        ' The next four integer columns accept widths from Integer8 up to Integer48. This one also
        ' takes both constants, the following two take only Constant0, and the fourth adds
        ' Integer64.
        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982321667))
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Integer16)
        tmpFieldDef.GetValues().Add(SerialType.Integer24)
        tmpFieldDef.GetValues().Add(SerialType.Integer32)
        tmpFieldDef.GetValues().Add(SerialType.Integer48)
        tmpFieldDef.GetValues().Add(SerialType.Constant0)
        tmpFieldDef.GetValues().Add(SerialType.Constant1)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982321695))
        tmpFieldDef.GetValues().Add(SerialType.Constant0)
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Integer16)
        tmpFieldDef.GetValues().Add(SerialType.Integer24)
        tmpFieldDef.GetValues().Add(SerialType.Integer32)
        tmpFieldDef.GetValues().Add(SerialType.Integer48)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982321902))
        tmpFieldDef.GetValues().Add(SerialType.Constant0)
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Integer16)
        tmpFieldDef.GetValues().Add(SerialType.Integer24)
        tmpFieldDef.GetValues().Add(SerialType.Integer32)
        tmpFieldDef.GetValues().Add(SerialType.Integer48)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982321918))
        tmpFieldDef.GetValues().Add(SerialType.Constant0)
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Integer16)
        tmpFieldDef.GetValues().Add(SerialType.Integer24)
        tmpFieldDef.GetValues().Add(SerialType.Integer32)
        tmpFieldDef.GetValues().Add(SerialType.Integer48)
        tmpFieldDef.GetValues().Add(SerialType.Integer64)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982321865))
        tmpFieldDef.GetValues().Add(SerialType.Constant0)
        tmpFieldDef.GetValues().Add(SerialType.Constant1)
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Integer16)
        tmpFieldDef.GetValues().Add(SerialType.Integer24)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982321829))
        tmpFieldDef.GetValues().Add(SerialType.Constant0)
        tmpFieldDef.GetValues().Add(SerialType.Constant1)
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Integer16)
        tmpFieldDef.GetValues().Add(SerialType.Integer24)
        AddColumn(tmpFieldDef)

        ' The last two columns are the only ones in this file constructed with False as the first
        ' argument. Both are String-only with bounds 0 and 1048569.
        tmpFieldDef = New ColumnDefinition(False, StringResources2.GetString(-1982321851))
        tmpFieldDef.GetValues().Add(SerialType.String)
        tmpFieldDef.SetMinValue(0)
        tmpFieldDef.SetMaxValue(1048569)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(False, StringResources2.GetString(-1982321815))
        tmpFieldDef.GetValues().Add(SerialType.String)
        tmpFieldDef.SetMinValue(0)
        tmpFieldDef.SetMaxValue(1048569)
        AddColumn(tmpFieldDef)

    End Sub

End Class

''' <summary>
''' Layout of twenty-two columns with a sort key of 3 and no SetDefault call. Its base constructor
''' receives 8 and 2048, where the other two layouts pass 4096.
''' </summary>
Friend NotInheritable Class FieldTableLayout
    Inherits TableSchema3

    Private tmpFieldDef As ColumnDefinition

    Public Sub New()
        ' No column in this layout accepts only Null, and none is marked by SetDefault.
        MyBase.New(8, 2048)
        SetSortKey(3)
        setupDefinitions()
    End Sub

    Private Sub setupDefinitions()

        ' The first column is a String with minimum 12, not the Null-only column that opens the
        ' other two layouts.
        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982322458))
        tmpFieldDef.GetValues().Add(SerialType.String)
        tmpFieldDef.SetMinValue(12)
        tmpFieldDef.SetMaxValue(8185)
        AddColumn(tmpFieldDef)

        ' Four String columns with identical bounds of 0 and 8185 follow, none of them accepting
        ' Null.
        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982322679))
        tmpFieldDef.GetValues().Add(SerialType.String)
        tmpFieldDef.SetMinValue(0)
        tmpFieldDef.SetMaxValue(8185)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982322632))
        tmpFieldDef.GetValues().Add(SerialType.String)
        tmpFieldDef.SetMinValue(0)
        tmpFieldDef.SetMaxValue(8185)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982322655))
        tmpFieldDef.GetValues().Add(SerialType.String)
        tmpFieldDef.SetMinValue(0)
        tmpFieldDef.SetMaxValue(8185)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982322604))
        tmpFieldDef.GetValues().Add(SerialType.String)
        tmpFieldDef.SetMinValue(0)
        tmpFieldDef.SetMaxValue(8185)
        AddColumn(tmpFieldDef)

        ' Blob column bounded by 0 and 1536, without Null.
        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982322563))
        tmpFieldDef.GetValues().Add(SerialType.Blob)
        tmpFieldDef.SetMinValue(0)
        tmpFieldDef.SetMaxValue(1536)
        AddColumn(tmpFieldDef)

        ' Zero is passed to both SetMinValue and SetMaxValue for this String column.
        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982322592))
        tmpFieldDef.GetValues().Add(SerialType.String)
        tmpFieldDef.SetMinValue(0)
        tmpFieldDef.SetMaxValue(0)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982322281))
        tmpFieldDef.GetValues().Add(SerialType.String)
        tmpFieldDef.SetMinValue(8)
        tmpFieldDef.SetMaxValue(8185)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982322248))
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Constant0)
        tmpFieldDef.GetValues().Add(SerialType.Constant1)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982322264))
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Constant0)
        tmpFieldDef.GetValues().Add(SerialType.Constant1)
        AddColumn(tmpFieldDef)

        ' Accepts Integer8, Integer32, Integer64 and Constant0, skipping the 16- and 24-bit
        ' widths. A later column repeats this set with Null added.
        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982322216))
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Integer32)
        tmpFieldDef.GetValues().Add(SerialType.Integer64)
        tmpFieldDef.GetValues().Add(SerialType.Constant0)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982322227))
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Constant0)
        tmpFieldDef.GetValues().Add(SerialType.Constant1)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982322185))
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Constant0)
        tmpFieldDef.GetValues().Add(SerialType.Constant1)
        AddColumn(tmpFieldDef)

        ' From here on several columns accept Null, and it is added after the other types, not
        ' first as in the module layout.
        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982322206))
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Constant0)
        tmpFieldDef.GetValues().Add(SerialType.Constant1)
        tmpFieldDef.GetValues().Add(SerialType.Null)
        AddColumn(tmpFieldDef)

        ' Blob or Null with bounds 4 and 1024.
        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982322410))
        tmpFieldDef.GetValues().Add(SerialType.Blob)
        tmpFieldDef.GetValues().Add(SerialType.Null)
        tmpFieldDef.SetMinValue(4)
        tmpFieldDef.SetMaxValue(1024)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982322383))
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Integer16)
        tmpFieldDef.GetValues().Add(SerialType.Constant0)
        tmpFieldDef.GetValues().Add(SerialType.Constant1)
        tmpFieldDef.GetValues().Add(SerialType.Null)
        AddColumn(tmpFieldDef)

        ' Blob or Null with bounds 28 and 8185.
        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982322400))
        tmpFieldDef.GetValues().Add(SerialType.Blob)
        tmpFieldDef.GetValues().Add(SerialType.Null)
        tmpFieldDef.SetMinValue(28)
        tmpFieldDef.SetMaxValue(8185)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982322352))
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Constant0)
        tmpFieldDef.GetValues().Add(SerialType.Constant1)
        tmpFieldDef.GetValues().Add(SerialType.Null)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982322310))
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Integer32)
        tmpFieldDef.GetValues().Add(SerialType.Integer64)
        tmpFieldDef.GetValues().Add(SerialType.Constant0)
        tmpFieldDef.GetValues().Add(SerialType.Null)
        AddColumn(tmpFieldDef)

        ' The same value, 48, goes to both bound setters for this Blob column, and 16 goes to both
        ' for the String column after it. Neither accepts Null.
        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982327215))
        tmpFieldDef.GetValues().Add(SerialType.Blob)
        tmpFieldDef.SetMinValue(48)
        tmpFieldDef.SetMaxValue(48)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982327169))
        tmpFieldDef.GetValues().Add(SerialType.String)
        tmpFieldDef.SetMinValue(16)
        tmpFieldDef.SetMaxValue(16)
        AddColumn(tmpFieldDef)

        tmpFieldDef = New ColumnDefinition(True, StringResources2.GetString(-1982327791))
        tmpFieldDef.GetValues().Add(SerialType.Integer8)
        tmpFieldDef.GetValues().Add(SerialType.Constant0)
        tmpFieldDef.GetValues().Add(SerialType.Constant1)
        tmpFieldDef.GetValues().Add(SerialType.Null)
        AddColumn(tmpFieldDef)

    End Sub

End Class
#End Region

#Region "Records"

''' <summary>
''' Holds six version values with paired getters and setters that store whatever they are given,
''' with no range checks.
''' </summary>
Friend NotInheritable Class VersionInfo

    Private myMajor As Short
    Private myMinor As Short
    Private myBuild As Integer
    Private myIsPrerelease As Boolean
    Private myRevision As Integer
    Private myPlatform As Short

    Public Function GetMajor() As Short
        Return myMajor
    End Function

    Public Sub SetMajor(value As Short)
        myMajor = value
    End Sub

    Public Function GetMinor() As Short
        Return myMinor
    End Function

    Public Sub SetMinor(value As Short)
        myMinor = value
    End Sub

    Public Function GetBuild() As Integer
        Return myBuild
    End Function

    Public Sub SetBuild(value As Integer)
        myBuild = value
    End Sub

    Public Function GetIsPrerelease() As Boolean
        Return myIsPrerelease
    End Function

    Public Sub SetIsPrerelease(value As Boolean)
        myIsPrerelease = value
    End Sub

    Public Function GetRevision() As Integer
        Return myRevision
    End Function

    Public Sub SetRevision(value As Integer)
        myRevision = value
    End Sub

    Public Function GetPlatform() As Short
        Return myPlatform
    End Function

    Public Sub SetPlatform(value As Short)
        myPlatform = value
    End Sub

    ''' <summary>
    ''' Only major, minor, build and platform are passed, as format arguments 0 to 3 of the resource
    ''' string. IsPrerelease and Revision never appear in the text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return String.Format(
            String.Format(StringResources2.GetString(-1982332592),
                GetMajor(),
                GetMinor(),
                GetBuild(),
                GetPlatform()))
    End Function

End Class

''' <summary>
''' Holds an enabled flag with a 64-bit offset and length. No relation between offset and length is
''' enforced.
''' </summary>
Friend NotInheritable Class SegmentInfo

    Private myIsEnabled As Boolean
    Private myOffset As Long
    Private myLength As Long

    Public Sub New(isEnabled As Boolean, offset As Long, length As Long)
        SetIsEnabled(isEnabled)
        SetOffset(offset)
        SetLength(length)
    End Sub

    Public Function GetIsEnabled() As Boolean
        Return myIsEnabled
    End Function

    Public Sub SetIsEnabled(value As Boolean)
        myIsEnabled = value
    End Sub

    Public Function GetOffset() As Long
        Return myOffset
    End Function

    Public Sub SetOffset(value As Long)
        myOffset = value
    End Sub

    Public Function GetLength() As Long
        Return myLength
    End Function

    Public Sub SetLength(value As Long)
        myLength = value
    End Sub

End Class
#End Region
