' Builds a sorted, duplicate-free array of date/time pattern strings. The patterns behind seven
' standard format specifiers are merged with a fixed set of extra literal patterns and then
' sorted. The HashSet is the only state and lives for one call, so every call builds the array
' again from scratch.
Option Strict On
Imports System.Globalization

''' <summary>
''' Contains a list of example date/time patterns
''' </summary>
''' <remarks></remarks>
Public Class DateTimePatterns
	Public Shared Function GetAllDateTimePatterns() As String()
		Dim patterns, rawPatterns As String()
		' Ordinal comparison keeps patterns that differ only in letter case apart, so "dd/mm/yyyy"
		' and "dd/MM/yyyy" would both be kept, while an exact repeat returned by several
		' specifiers is kept once.
		Dim distinctPatterns As New HashSet(Of String)(StringComparer.Ordinal)
		' A DateTimeFormatInfo created with New is culture-independent, so the standard patterns
		' gathered here do not change with the machine's current culture.
		Dim dateTimeFormat As DateTimeFormatInfo = New DateTimeFormatInfo()
		rawPatterns = dateTimeFormat.GetAllDateTimePatterns("d"c) ' Short date
		distinctPatterns.UnionWith(rawPatterns)
		rawPatterns = dateTimeFormat.GetAllDateTimePatterns("D"c) ' Long date
		distinctPatterns.UnionWith(rawPatterns)
		rawPatterns = dateTimeFormat.GetAllDateTimePatterns("f"c) ' Long date + short time
		distinctPatterns.UnionWith(rawPatterns)
		rawPatterns = dateTimeFormat.GetAllDateTimePatterns("g"c) ' Short date + short time
		distinctPatterns.UnionWith(rawPatterns)
		rawPatterns = dateTimeFormat.GetAllDateTimePatterns("G"c) ' Short date + long time
		distinctPatterns.UnionWith(rawPatterns)
		rawPatterns = dateTimeFormat.GetAllDateTimePatterns("s"c) ' Sortable date/time
		distinctPatterns.UnionWith(rawPatterns)
		rawPatterns = dateTimeFormat.GetAllDateTimePatterns("U"c) ' Universal full date/time
		distinctPatterns.UnionWith(rawPatterns)
		' These strings are added as literal text and are never checked against .NET format rules;
		' Add on a string already in the set just returns False.
		distinctPatterns.Add("dd/mm/yyyy hh24 MI SS")
		distinctPatterns.Add("dd/mm/yyyy hh24 MI")
		distinctPatterns.Add("dd/mm/yyyy")
		distinctPatterns.Add("dd/mm/yyyy hh12 MI SS")
		distinctPatterns.Add("dd/mm/yyyy hh12 MI")
		distinctPatterns.Add("dd/mm/yyyy hh12")
		distinctPatterns.Add("dd-mmm-yyyy hh24 MI SS")
		distinctPatterns.Add("dd-mmm-yyyy hh24 MI")
		distinctPatterns.Add("dd-mmm-yyyy")
		distinctPatterns.Add("dd-mmm-yyyy hh12 MI SS")
		distinctPatterns.Add("dd-mmm-yyyy hh12 MI")
		distinctPatterns.Add("dd-mmm-yyyy hh12")
		distinctPatterns.Add("mm-dd-yyyy hh24 MI SS")
		distinctPatterns.Add("mm-dd-yyyy hh24 MI")
		distinctPatterns.Add("mm-dd-yyyy")
		distinctPatterns.Add("mm-dd-yyyy hh12 MI SS")
		distinctPatterns.Add("mm-dd-yyyy hh12 MI")
		distinctPatterns.Add("mm-dd-yyyy hh12")
		distinctPatterns.Add("yyyy-mm-dd hh24 MI SS")
		distinctPatterns.Add("yyyy-mm-dd hh24 MI")
		distinctPatterns.Add("yyyy-mm-dd")
		distinctPatterns.Add("yyyy-mm-dd hh12 MI SS")
		distinctPatterns.Add("yyyy-mm-dd hh12 MI")
		Dim tempList = distinctPatterns.ToList()
		' Sort uses the default string comparer, which is culture-sensitive, so the order can vary
		' with the current culture even though the set of patterns does not.
		tempList.Sort()
		patterns = tempList.ToArray()

		Return patterns
	End Function

End Class
