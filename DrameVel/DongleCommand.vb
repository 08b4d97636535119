''' <summary>
''' Command codes DongleSession passes to the dongle driver (smsd.dll). The driver and its numbering
''' are not part of this source; the members are the commands DongleSession sends.
''' </summary>
Friend Enum DongleCommand As UInt16
    Find
    FindNext
    Open
    Close
    Read
    Random
    Seed
    ReadUserId
    CheckModule
    Calculate
End Enum
