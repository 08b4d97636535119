' Holds the values of one disk partition as plain settable properties. Nothing here reads or
' checks them, so whatever fills them decides their contents, and ToString shows only the Caption.
Namespace Devices

    ''' <summary>
    '''  Class used for parsing ManagementObject representing Win32_DiskPartition instance.
    ''' </summary>
    Public Class Win32DiskPartition

#Region "Public Properties"


        Public Property BlockSize As ULong

        Public Property Bootable As Boolean

        Public Property BootPartition As Boolean

        Public Property Caption As String

        Public Property Description As String

        Public Property DeviceID As String

        Public Property DiskIndex As UInteger

        Public Property HiddenSectors As UInteger

        Public Property Index As UInteger

        Public Property Name As String

        Public Property NumberOfBlocks As ULong

        Public Property Size As ULong

        Public Property StartingOffset As ULong

#End Region

        ''' <summary>
        ''' Returns Nothing when Caption was never set, because no default is assigned to it.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Caption
        End Function

    End Class

End Namespace
