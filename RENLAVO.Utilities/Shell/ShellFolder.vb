' Maps shell folder class identifiers to readable names. Each public shared Guid field carries a
' DisplayName attribute, and the shared constructor reads those fields by reflection once, before
' the class is first used, to fill a private Guid-to-name dictionary. Folders hands out that
' dictionary itself, and GetDisplayName looks ids up in it, with a fallback text for ids it lacks.
Imports System.Reflection
Imports RENLAVO.Utilities.Attributes

Namespace Shell
    Public NotInheritable Class ShellFolder

        ''' <summary>
        ''' The Guid fields are shared and writable, but only the values they hold when the shared
        ''' constructor runs reach the dictionary; assigning one later changes nothing that
        ''' GetDisplayName returns.
        ''' </summary>
        <DisplayName("Administrative Tools")>
        Public Shared CLSIDAdministrativeTools As New Guid("{D20EA4E1-3957-11D2-A40B-0C5020524153}")

        <DisplayName("Acrobat Reader")>
        Public Shared CLSIDAdobeAcrobatReader As New Guid("{1C73B8D0-F431-11D0-Aec8-0080c78fd504}")

        <DisplayName("Apple Software Update")>
        Public Shared CLSIDAppleSoftwareUpdate As New Guid("{7b81be6a-ce2b-4676-a29e-eb907a5126c5}")

        <DisplayName("Brieface")>
        Public Shared CLSIDBriefcase As New Guid("{85BBD920-42A0-1069-A2E4-08002B30309D}")

        <DisplayName("Control Panel")>
        Public Shared CLSIDControlPanel As New Guid("{21ec2020-3aea-1069-a2dd-08002b30309d}")

        <DisplayName("Control Panel All Tasks")>
        Public Shared CLSIDControlPanelAllTasks As New Guid("{ED7BA470-8E54-465E-825C-99712043E01C}")

        <DisplayName("Control Panel Category View")>
        Public Shared CLSIDControlPanelCategoryView As New Guid("{26EE0668-A00A-44D7-9371-BEB064C98683}")

        ''' <summary>
        ''' Guid parsing ignores the case of hex digits, so this holds the same value as
        ''' CLSIDControlPanel and the two fields yield a single dictionary entry.
        ''' </summary>
        <DisplayName("Control Panel Icons View")>
        Public Shared CLSIDControlPanelIconsView As New Guid("{21EC2020-3AEA-1069-A2DD-08002B30309D}")

        <DisplayName("Dial up Networking")>
        Public Shared CLSIDDialUpNetworking As New Guid("{992CFfA0-F557-101A-88EC-00DD010CCC48}")

        <DisplayName("Fonts")>
        Public Shared CLSIDFonts As New Guid("{D20EA4E1-3957-11d2-a40b-0c5020524152}")

        <DisplayName("Game Explorer")>
        Public Shared CLSIDGamesExplorer As New Guid("{ED228FDF-9EA8-4870-83b1-96b02cfe0d52}")

        <DisplayName("Help and Support")>
        Public Shared CLSIDHelpAndSupport As New Guid("{2559a1f1-21d7-11d4-bdaf-00c04f60b9f0}")

        <DisplayName("Internet Explorer")>
        Public Shared CLSIDInternetExplorer As New Guid("{871C5380-42A0-1069-A2EA-08002B30309D}")

        <DisplayName("Inbox")>
        Public Shared CLSIDInbox As New Guid("{00020D75-0000-0000-C000-000000000046}")

        <DisplayName("Libraries")>
        Public Shared CLSIDLibraries As New Guid("{031E4825-7B94-4dc3-B131-E946B44C8DD5}")

        <DisplayName("Microsoft Network")>
        Public Shared CLSIDMicrosoftNetwork As New Guid("{00028B00-0000-0000-C000-000000000046}")

        <DisplayName("Microsoft Office Professional")>
        Public Shared CLSIDMicrosoftOfficeProfessional2003 As New Guid("{00020D5E-0000-0000-c000-000000000046}")

        <DisplayName("My Computer")>
        Public Shared CLSIDMyComputer As New Guid("{20d04fe0-3aea-1069-a2d8-08002b30309d}")

        <DisplayName("My Documents")>
        Public Shared CLSIDMyDocuments As New Guid("{450D8FBA-AD25-11D0-98A8-0800361B1103}")

        <DisplayName("My Network Places")>
        Public Shared CLSIDMyNetworkPlaces As New Guid("{208D2C60-3AEA-1069-A2D7-08002B30309D}")

        <DisplayName("Network")>
        Public Shared CLSIDNetworkComputersAndDevices As New Guid("{F02C1A0D-BE21-4350-88B0-7367FC96EF3C}")

        ''' <summary>
        ''' Same value as CLSIDMyNetworkPlaces, so only one of the two display names ends up in the
        ''' dictionary.
        ''' </summary>
        <DisplayName("Network Computers")>
        Public Shared CLSIDNEtworkComputers As New Guid("{208D2C60-3AEA-1069-A2D7-08002B30309D}")

        <DisplayName("Network Connections")>
        Public Shared CLSIDNetworkConnections As New Guid("{7007ACC7-3202-11D1-AAD2-00805FC1270E}")

        <DisplayName("Printers and Faxes")>
        Public Shared CLSIDPrintersAndFaxes As New Guid("{2227A280-3AEA-1069-A2DE-08002B30309D}")

        <DisplayName("Programs")>
        Public Shared CLSIDProgramsFolder As New Guid("{7be9d83c-a729-4d97-b5a7-1b7313c39e0a}")

        <DisplayName("Public")>
        Public Shared CLSIDPublicFolder As New Guid("{4336a54d-038b-4685-ab02-99bb52d3fb8b}")

        <DisplayName("Recent Places")>
        Public Shared CLSIDRecentPlaces As New Guid("{22877a6d-37a1-461a-91b0-dbda5aaebc99}")

        <DisplayName("Recycle Bin")>
        Public Shared CLSIDRecycleBin As New Guid("{645FF040-5081-101B-9F08-00AA002F954E}")

        <DisplayName("Remote App and Desktop Connections")>
        Public Shared CLSIDRemoteAppAndDesktopConnections As New Guid("{241D7C96-F8BF-4F85-B01F-E2B043341A4B}")

        <DisplayName("Run")>
        Public Shared CLSIDRun As New Guid("{2559a1f3-21d7-11d4-bdAf-00C04F60B9F0}")

        <DisplayName("Scanners and Cameras")>
        Public Shared CLSIDScannersandCameras As New Guid("{E211B736-43FD-11D1-9EFB-0000F8757FCD}")

        <DisplayName("Scheduled Tasks")>
        Public Shared CLSIDScheduledTasks As New Guid("{D6277990-4C6A-11CF-8D87-00AA0060F5BF}")

        <DisplayName("Search")>
        Public Shared CLSIDSearch As New Guid("{64bc32b5-4eec-4de7-972d-bd8bd0324537}")

        <DisplayName("Show Desktop")>
        Public Shared CLSIDShowDesktop As New Guid("{B4BFCC3A-DB2C-424C-B029-7FE99A87C641}")

        <DisplayName("Start Menu")>
        Public Shared CLSIDStartMenu As New Guid("{48e7caab-b918-4e58-a94d-505519c795dc}")

        <DisplayName("Temporary Internet Files")>
        Public Shared CLSIDTemporaryInternetFiles As New Guid("{7BD29E00-76C1-11CF-9DD0-00A0C9034933}")

        <DisplayName("Internet")>
        Public Shared CLSIDTheInternet As New Guid("{a3dc4742-cfae-4882-8997-578f61ee121f}")

        <DisplayName("History")>
        Public Shared CLSIDUrlHistoryFolder As New Guid("{FF393560-C2A7-11CF-BFF4-444553540000}")

        <DisplayName("User Files")>
        Public Shared CLSIDUsersFiles As New Guid("{59031a47-3f72-44a7-89c5-5595fe6b30ee}")

        <DisplayName("Web Folders")>
        Public Shared CLSIDWebFolders As New Guid("{BDEADF00-C265-11D0-BCED-00A0C90AB50F}")

        <DisplayName("Windows Switcher")>
        Public Shared CLSIDWindowsSwitcher As New Guid("{a5a3563a-5755-4a3a-a541-4381eaaf5c5a}")

        ''' <summary>
        ''' Keyed by folder Guid and filled only in the shared constructor; each key appears once.
        ''' </summary>
        Private Shared ReadOnly shf As Dictionary(Of Guid, String)

        Shared Sub New()
            shf = New Dictionary(Of Guid, String)()
            ' Public and Static limit the scan to the public shared fields, so the private
            ' dictionary field is left out, and Folders is a property, so GetFields does not
            ' return it.
            For Each f As FieldInfo In GetType(ShellFolder).GetFields(BindingFlags.Public Or BindingFlags.Static)
                ' Only Guid-typed fields become entries, so a public shared field of another type
                ' would be skipped.
                If f.FieldType Is GetType(Guid) Then
                    ' Every Guid field needs a DisplayName attribute, or reading Name fails on
                    ' Nothing. Where two fields hold one value, the first one's name is kept.
                    If Not shf.ContainsKey(CType(f.GetValue(Nothing), Guid)) Then
                        ' The key is the field's current value and the entry text is the
                        ' attribute's Name, not the field name; for example, CLSIDRecycleBin
                        ' becomes the entry with the text Recycle Bin.
                        shf.Add(CType(f.GetValue(Nothing), Guid), f.GetCustomAttribute(Of DisplayNameAttribute)().Name)
                    End If
                End If
            Next f
        End Sub

        ''' <summary>
        ''' Returns the shared dictionary instance itself, so an entry a caller adds or removes
        ''' through it also changes what GetDisplayName reports.
        ''' </summary>
        Public Shared ReadOnly Property Folders() As Dictionary(Of Guid, String)
            Get
                Return shf
            End Get
        End Property

        ''' <summary>
        ''' Looks an id up in the dictionary built by the shared constructor; an unknown id yields a
        ''' fallback text instead of an exception.
        ''' </summary>
        Public Shared Function GetDisplayName(ByVal folderId As Guid) As String
            Dim name As String = String.Empty
            If Not shf.TryGetValue(folderId, name) Then
                ' The Guid is formatted with its default ToString, lowercase with hyphens and no
                ' braces, so if CLSIDRecycleBin's value were absent this would read Unregistered
                ' folder 645ff040-5081-101b-9f08-00aa002f954e.
                Return $"Unregistered folder {folderId}"
            End If

            Return name
        End Function

    End Class
End Namespace
