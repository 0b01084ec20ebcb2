''' <summary>
''' The join status that NetGetJoinInformation returns (NETSETUP_JOIN_STATUS).
''' </summary>
Public Enum JoinStatus As Integer
    NetSetupUnknownStatus = 0
    NetSetupUnjoined = 1
    NetSetupWorkgroupName = 2
    NetSetupDomainName = 3
End Enum
