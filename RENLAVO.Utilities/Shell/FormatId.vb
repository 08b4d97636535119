' Collects named Guid values as shared fields of a sealed class, so callers can compare a format
' identifier against a readable name instead of a literal. The class has no methods, and each
' field is built once when the type initializes. Guid equality compares the full 128-bit value, so
' two fields written with the same text match exactly the same identifiers.
Namespace Shell
Public NotInheritable Class FormatId
    ''' <summary>
    ''' AudioSummaryInformation, ImageSummaryInformation, MediaFileSummaryInformation,
    ''' VideoSummaryInformation and WebView differ only in their first group (6444048D through
    ''' 64440492), so a slip in that group quietly selects a neighbouring entry.
    ''' </summary>
    Public Shared AudioSummaryInformation As New Guid("64440490-4C8B-11D1-8B70-080036B11A03")
    Public Shared Briefcase As New Guid("328D8812-62AB-11D0-AF06-00AA003A3BB3")
    Public Shared CustomImageProperties As New Guid("560C36C0-503A-11CF-BAA1-00004C752A9A")
    Public Shared Device As New Guid("1FD49718-1D00-4B19-AF5F-070AF6D5D54C")
    Public Shared DeviceInterface As New Guid("3E1422DB-B63C-434A-AE8D-FC1963C011E7")
    ''' <summary>
    ''' DiscardableInformation and Displaced differ only in their first group, and Misc, Query and
    ''' Volume share their last four groups in the same way.
    ''' </summary>
    Public Shared DiscardableInformation As New Guid("9B174B2E-6ACB-11D1-BD37-00C04FB9555F")
    Public Shared Displaced As New Guid("9B174B34-6ACB-11D1-BD37-00C04FB9555F")
    ''' <summary>
    ''' DocSummaryInformation and UserDefinedProperties differ only in the last digit of their first
    ''' group.
    ''' </summary>
    Public Shared DocSummaryInformation As New Guid("D5CDD502-2E9C-101B-9397-08002B2CF9AE")
    Public Shared DRM As New Guid("AEAC19E4-89AE-4508-B9B7-BB867ABEE2ED")
    ''' <summary>
    ''' FD and Intshcut hold the same value, so any Guid equal to one also equals the other, and a
    ''' lookup keyed by value cannot tell them apart.
    ''' </summary>
    Public Shared FD As New Guid("0AFACED1-E828-11D1-9187-B532F1E9575D")
    Public Shared FeedFolder As New Guid("ACF8DC0F-C37B-44BB-9ED6-8A0EC0DA1091")
    Public Shared ImageProperties As New Guid("14B81DA1-0135-4D31-96D9-6CBFC9671A99")
    Public Shared ImageSummaryInformation As New Guid("6444048F-4C8B-11D1-8B70-080036B11A03")
    Public Shared InternetSite As New Guid("000214D4-0000-0000-C000-000000000046")
    Public Shared Intshcut As New Guid("0AFACED1-E828-11D1-9187-B532F1E9575D")
    Public Shared LibraryProperties As New Guid("557AA403-0C34-40CC-8D56-2C8D1272408E")
    Public Shared MachineInformation As New Guid("23F3F75F-BF32-42BF-BB96-389B3D32A9FC")
    Public Shared MediaFileSummaryInformation As New Guid("64440492-4C8B-11D1-8B70-080036B11A03")
    Public Shared Misc As New Guid("9B174B33-40FF-11D2-A27E-00C04FC30871")
    Public Shared MUSIC As New Guid("56A3372E-CE9C-11D2-9F0E-006097C686F6")
    Public Shared Pairing As New Guid("08FA0960-3DAC-49BF-A4E8-BFCA506FC5B2")
    Public Shared PNPX As New Guid("656A3BB3-ECC0-43FD-8779-2BA423EFA7C7")
    Public Shared PNPXDynamicProperty As New Guid("D08FCCB1-2A70-4886-BB61-D4597AD9EDFD")
    Public Shared PrinterPropertyBag As New Guid("218BD055-5044-49B8-857C-13889498C4CF")
    Public Shared PropertyBag As New Guid("20001801-5DE6-11D1-8E38-00C04FB9386D")
    Public Shared Query As New Guid("9B174B40-40FF-11D2-A27E-00C04FC30871")
    Public Shared Recovery As New Guid("E274ECBD-E7DC-4E5B-8BED-30A43C5F40F8")
    Public Shared ShellDetails As New Guid("28636AA6-953D-11D2-B5D6-00C04FD918D0")
    Public Shared Storage As New Guid("88903C8F-A46F-4B6E-9CA8-913F8DBF52E7")
    Public Shared SummaryInformation As New Guid("F29F85E0-4FF9-1068-AB91-08002B27B3D9")
    Public Shared TabRoamingInformation As New Guid("B7248034-A02F-4412-BE9F-C22DFF7B5E0F")
    Public Shared UserDefinedProperties As New Guid("D5CDD505-2E9C-101B-9397-08002B2CF9AE")
    Public Shared VideoSummaryInformation As New Guid("64440491-4C8B-11D1-8B70-080036B11A03")
    Public Shared Volume As New Guid("9B174B35-40FF-11D2-A27E-00C04FC30871")
    Public Shared WebView As New Guid("6444048D-4C8B-11D1-8B70-080036B11A03")
    Public Shared WSD As New Guid("0BA090DB-31EE-4944-8ADD-E714B42A0DDC")

End Class

End Namespace
