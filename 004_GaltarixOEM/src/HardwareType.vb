Option Explicit On
Option Strict On

''' <summary>
''' Where the licence of the branded product comes from: the capture licence client (Softlok,
''' also named AC_3_0_Hardware) or the SAL licence service (SafeNet, also named KfxLicenseService).
''' </summary>
Public Enum HardwareType
    Softlok
    SafeNet
    AC_3_0_Hardware = Softlok
    KfxLicenseService = SafeNet
End Enum
