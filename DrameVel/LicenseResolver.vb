''' <summary>
''' Computes a status flag set once, at construction, from a token store located by a decrypted
''' prefix plus the assembly's upper-cased GUID. LoadTokenStore picks the initial flags from the
''' store's registry key, its hash checks and a GuidStore match; with neither a key nor a GuidStore
''' entry it starts and saves a trial, records its first token and adds Bit30. DetermineState
''' refines Bit23 results: without Bit30 an unexpired store yields Bit25, and an expired one yields
''' Bit8 or Bit6 when its time or day check fails; otherwise an installed FormatDetector yields
''' Bit10. The constructor then saves a refreshed or reset store through the ckms that
''' DetermineState assigned.
''' </summary>
Friend NotInheritable Class LicenseResolver
    Private ReadOnly sysStg As AssemblyInfo
    Private ReadOnly hashedPath As String = String.Empty
    Private ckms As LicenseTokenStore
    Private sSt As StatusFlags = StatusFlags.None

    Public Sub New(ByVal windowsAssembly As Reflection.Assembly)
        sysStg = New AssemblyInfo(windowsAssembly)
        hashedPath = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982330042), StringResources2.GetString(-1982330709)) & sysStg.GetGuid().ToUpperInvariant()
        sSt = DetermineState()

        If FlagExtensions.AllFlagsSet(sSt, New StatusFlags() {StatusFlags.Bit29, StatusFlags.Bit23}) Then
            ckms.RefreshLastToken()
            ckms.SaveState()

        ElseIf FlagExtensions.AllFlagsSet(sSt, New StatusFlags() {StatusFlags.Bit29, StatusFlags.Bit6}) Then
            ckms.ResetHash()
            ckms.SaveState()

        ElseIf FlagExtensions.AllFlagsSet(sSt, New StatusFlags() {StatusFlags.Bit29, StatusFlags.Bit10}) Then

        End If
    End Sub

    Public Function GetEntryCount() As Integer
        Return ckms.GetRemainingDays()
    End Function

    Public Function GetLicenseState() As StatusFlags
        Return sSt
    End Function

    Private Function LoadTokenStore() As LicenseTokenStore
        Dim rv As New LicenseTokenStore(Nothing, hashedPath)

        If rv.HasRegistryKey() Then
            If rv.IsHashValid() Then
                sSt = StatusFlags.Bit6 Or StatusFlags.Bit29
                Return rv
            ElseIf Not rv.VerifyHash() Then
                sSt = StatusFlags.Bit14 Or StatusFlags.Bit29
                Return rv
            Else
                Dim store As New GuidStore(sysStg)

                If Not store.IsMatch(rv.GetFirstToken().ToString()) Then
                    sSt = StatusFlags.Bit24 Or StatusFlags.Bit29
                    Return rv
                Else
                    sSt = StatusFlags.Bit23 Or StatusFlags.Bit29
                    Return rv
                End If
            End If
        Else
            Dim ini As New GuidStore(sysStg)

            If ini.Exists() Then
                sSt = StatusFlags.Bit14 Or StatusFlags.Bit29
                Return rv
            Else
                rv.StartTrial()
                rv.SaveState()

                ini.SaveId(rv.GetFirstToken().ToString())

                sSt = StatusFlags.Bit23 Or StatusFlags.Bit29 Or StatusFlags.Bit30
                Return rv
            End If
        End If
    End Function

    Private Function DetermineState() As StatusFlags
        ckms = LoadTokenStore()

        If FlagExtensions.AllFlagsSet(sSt, New StatusFlags() {StatusFlags.Bit29, StatusFlags.Bit23}) Then
            If Not ((sSt And StatusFlags.Bit30) = StatusFlags.Bit30) Then
                If Not ckms.IsExpired() Then
                    sSt = StatusFlags.Bit25 Or StatusFlags.Bit29

                    Return sSt

                Else
                    If Not ckms.IsNetworkTimeValid() Then
                        sSt = StatusFlags.Bit8 Or StatusFlags.Bit29

                        Return sSt
                    End If

                    If Not ckms.HasDaysRemaining() Then
                        sSt = StatusFlags.Bit6 Or StatusFlags.Bit29

                        Return sSt
                    End If

                End If
            End If

            If IsDetectorInstalled() Then
                sSt = StatusFlags.Bit10 Or StatusFlags.Bit29

                Return sSt
            End If
        End If

        Return sSt
    End Function

    Private Function IsDetectorInstalled() As Boolean
        If New FormatDetector().IsInstalled() Then
            Return True
        Else
            Return False
        End If
    End Function

End Class
