Friend Module TableExporter2

    Private ReadOnly TAB_CHAR As Char = Convert.ToChar(9)

    ''' <summary>
    ''' Writes one tab-separated line per schema in the group to DrameVel_Annots.txt, replacing any
    ''' earlier file of that name.
    ''' </summary>
    Friend Sub Export(a_parent As RecordGroup, a_defaultExportPath As String)
        Const ANNOTATED_FILE_NAME As String = "DrameVel_Annots.txt"

        Dim ja_fileName As String = GetArtifactFileName(a_parent.GetName())

        Dim sbAnnotFile As New Text.StringBuilder
        For Each imp As TableSchema3 In a_parent.GetItems()
            AppendAnnotLine(imp, ja_fileName, sbAnnotFile)
        Next

        If Not IO.Directory.Exists(a_defaultExportPath) Then
            IO.Directory.CreateDirectory(a_defaultExportPath)
        End If

        Dim annotFileName As String = IO.Path.Combine(a_defaultExportPath, ANNOTATED_FILE_NAME)
        IO.File.WriteAllText(annotFileName, sbAnnotFile.ToString)

    End Sub

    Private Function GetArtifactFileName(a_name As String) As String
        ' Example: "D:\out\DrameVel_Case1" gives "Case1". Every "DrameVel_" in the name is removed, not
        ' just a leading one.
        Dim ja_fileName As String = GetFileName(a_name).Replace("DrameVel_", String.Empty)

        Return ja_fileName
    End Function

    Private Function GetFileName(a_fullPath As String) As String

        ' Returns empty when the path has no separator or ends with one. The output path in the
        ' annotation line then starts with "\Output\".
        Dim lastSlash As Integer = a_fullPath.LastIndexOf(IO.Path.DirectorySeparatorChar)

        If lastSlash >= 0 Then
            If lastSlash < a_fullPath.Length - 1 Then
                Dim ja_fileName As String = a_fullPath.Substring(lastSlash + 1)
                Return ja_fileName
            End If
        End If

        Return String.Empty
    End Function

    Private Sub AppendAnnotLine(a_entry As TableSchema3, a_fileName As String, sbAnnotFile As Text.StringBuilder)

        ' Field positions are fixed by the tab count: six empty fields, page size, encoding name,
        ' four empty, output path, one empty, then the column names. Adding or dropping a tab
        ' shifts every later field.
        sbAnnotFile.Append(TAB_CHAR)
        sbAnnotFile.Append(TAB_CHAR)
        sbAnnotFile.Append(TAB_CHAR)
        sbAnnotFile.Append(TAB_CHAR)
        sbAnnotFile.Append(TAB_CHAR)
        sbAnnotFile.Append(TAB_CHAR)

        sbAnnotFile.Append(a_entry.GetPageSize()).Append(TAB_CHAR)
        ' "Western European (Windows)" becomes "Western European (Win)".
        sbAnnotFile.Append(a_entry.GetEncoding().EncodingName.Replace("Windows", "Win")).Append(TAB_CHAR)

        sbAnnotFile.Append(TAB_CHAR)
        sbAnnotFile.Append(TAB_CHAR)
        sbAnnotFile.Append(TAB_CHAR)
        sbAnnotFile.Append(TAB_CHAR)


        sbAnnotFile.Append(String.Format("{0}\Output\{1}h.bin", a_fileName, a_entry.GetTableKind())).Append(TAB_CHAR)
        sbAnnotFile.Append(TAB_CHAR)

        For Each fld As ColumnDefinition In a_entry.GetColumns()
            ' Each name is followed by a tab, so every line ends with a trailing tab before the
            ' line break.
            sbAnnotFile.Append(fld.GetName()).Append(TAB_CHAR)
        Next

        sbAnnotFile.AppendLine()

    End Sub

End Module
