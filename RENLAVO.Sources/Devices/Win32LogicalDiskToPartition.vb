' Records which drive letter belongs to which disk and partition. ParseMappings fills it from two
' text references, and ToString shows it. Each field is overwritten only when its pattern matches,
' so unmatched input keeps earlier values, or zero and Nothing.
Imports System.Text.RegularExpressions

Namespace Devices

    Public Class Win32LogicalDiskToPartition

#Region "Public Properties"


        Public Property DiskID As Integer

        Public Property PartitionID As Integer

        Public Property LogicalDisk As String

        Public Property EndingAddress As ULong

        Public Property StartingAddress As ULong

#End Region

#Region "Public Methods"


        Public Sub ParseMappings(antecedent As String, dependent As String)
            Dim matchDisk As Match = Regex.Match(antecedent, ResourceStrings.GetString(-412211919))

            If matchDisk.Success Then
                Me.DiskID = Integer.Parse(matchDisk.Groups(1).Value)
                Me.PartitionID = Integer.Parse(matchDisk.Groups(2).Value)
            End If

            ' Takes the first capital letter followed by a colon, so a dependent containing "C:"
            ' yields "C:". Lowercase letters do not match.
            Dim matchPartition As Match = Regex.Match(dependent, "[A-Z]:")

            If matchPartition.Success Then
                Me.LogicalDisk = matchPartition.Value
            End If
        End Sub

        Public Overrides Function ToString() As String
            Return String.Format("{0} (Disk #{1}, Partition #{2})", LogicalDisk, DiskID, PartitionID)
        End Function

#End Region

    End Class

End Namespace
