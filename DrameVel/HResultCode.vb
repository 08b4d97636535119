''' <summary>
''' Names signed 32-bit HRESULT values, where zero means success and negative values have the
''' failure bit set.
''' </summary>
Enum HResultCode As Integer
    Success = 0
    FailureCode01 = -2146762496
    TrustBadDigest = -2146869232
    FailureCode03 = -2146762751
    FailureCode04 = -2146762487
    FailureCode05 = -2146762479
    FailureCode06 = -2146762495
    FailureCode07 = -2146762485
    FailureCode08 = -2146762484
    FailureCode09 = -2146762749
    FailureCode10 = -2146762748
    FailureCode11 = -2146762747
End Enum
