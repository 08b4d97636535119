''' <summary>
''' Formats a record group as plain text for diagnostics. It reads each TableSchema3 through its
''' getters and each ColumnDefinition through its name, required flag, allowed types and bounds.
''' Every label and separator comes from StringResources2, so each format string must accept the
''' arguments in the order they are passed here.
''' </summary>
Friend NotInheritable Class ReportWriter

    ''' <summary>
    ''' Builds and returns the text: one header block for the group, then each table's properties
    ''' followed by a numbered list of its columns.
    ''' </summary>
    Friend Shared Function BuildDiagnosticReport(ByVal recordGroup As RecordGroup) As String

        ' The builder starts with the same separator that is written after the header and after
        ' each table block.
        Dim sa As New Text.StringBuilder(StringResources2.GetString(-1982251265))
        sa.AppendLine()

        sa.AppendLine(StringResources2.GetString(-1982251461))
        sa.AppendFormat(StringResources2.GetString(-1982251439), recordGroup.GetName).AppendLine()
        sa.AppendFormat(StringResources2.GetString(-1982251407), recordGroup.GetItems.Count).AppendLine()
        sa.AppendFormat(StringResources2.GetString(-1982251119), recordGroup.GetLength).AppendLine()

        sa.AppendLine(StringResources2.GetString(-1982251265))

        Dim ea As TableSchema3, tn As String
        For Each ea In recordGroup.GetItems

            tn = ea.GetType.Name

            sa.AppendLine(StringResources2.GetString(-1982251087))
            sa.AppendFormat(StringResources2.GetString(-1982251046), tn).AppendLine()
            sa.AppendFormat(StringResources2.GetString(-1982251014), ea.GetTableKind).AppendLine()
            sa.AppendFormat(StringResources2.GetString(-1982251238), ea.GetPageSize).AppendLine()
            sa.AppendFormat(StringResources2.GetString(-1982251206), ea.ComputeSchemaGuid).AppendLine()
            sa.AppendFormat(StringResources2.GetString(-1982251174), ea.GetPresentColumnCount).AppendLine()
            sa.AppendFormat(StringResources2.GetString(-1982251142), ea.GetColumnCount).AppendLine()
            ' A table id of -1 is left out of the report.
            If ea.GetTableId <> -1 Then sa.AppendFormat(StringResources2.GetString(-1982251878), ea.GetTableId).AppendLine()
            sa.AppendLine()

            sa.AppendLine(StringResources2.GetString(-1982251846))
            sa.AppendLine(StringResources2.GetString(-1982251836))
            sa.AppendLine(StringResources2.GetString(-1982251846))

            ' ei numbers the columns from 0 in enumeration order; for three columns the entries
            ' read 0, 1 and 2.
            Dim ei As Integer = 0
            For Each ca As ColumnDefinition In ea.GetColumns

                ' Each entry is written with AppendFormat and no line ending, so this AppendLine
                ' ends the previous entry and the AppendLine after the loop ends the last one.
                sa.AppendLine()

                Dim ts As String = String.Join(StringResources2.GetString(-1982319482), ca.GetValues.ToArray)
                ' Bounds are appended only when the joined type list contains either of two
                ' resource strings; otherwise the shorter format, without minimum and maximum, is
                ' used.
                If ts.Contains(StringResources2.GetString(-1982251982)) OrElse ts.Contains(StringResources2.GetString(-1982251999)) Then
                    sa.AppendFormat(StringResources2.GetString(-1982251942), ei, ca.GetName, ca.IsRequired, ts, String.Format(StringResources2.GetString(-1982251928), ca.GetMinValue, ca.GetMaxValue))
                Else
                    sa.AppendFormat(StringResources2.GetString(-1982251634), ei, ca.GetName, ca.IsRequired, ts)
                End If

                ei += 1

            Next

            sa.AppendLine()

            sa.AppendLine()
            sa.AppendLine(StringResources2.GetString(-1982251265))

        Next

        Return sa.ToString()

    End Function

End Class
