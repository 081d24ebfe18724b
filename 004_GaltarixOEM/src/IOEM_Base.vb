' Declares the members shared by every OEM info object that OEMInfo creates: product and module
' names, icon, message-box title, splash control, licensing-mode flags and the licence object.
Option Explicit On
Option Strict On

Imports System
Imports System.Drawing


Public Interface IOEM_Base

    Property ModuleName() As String
    ReadOnly Property ProductName() As String
    ReadOnly Property PlatformName() As String
    ReadOnly Property IntegratorName() As String
    ReadOnly Property Icon() As Icon
    ReadOnly Property MsgBoxTitle() As String
    ''' <summary>
    ''' Set by OEMInfo only after its licensing check succeeds; factory paths that skip licensing
    ''' leave it untouched.
    ''' </summary>
    Property License() As Galtarix.OEM.Licensing

    Sub ShowSplash(ByVal sVersion As String)
    Sub HideSplash()

    ReadOnly Property LicensingViaHASP() As Boolean
    ReadOnly Property LicensingViaLLCFile() As Boolean
    ReadOnly Property LicensingViaACDongle() As Boolean

    ReadOnly Property LogFilePrefix() As String
End Interface
