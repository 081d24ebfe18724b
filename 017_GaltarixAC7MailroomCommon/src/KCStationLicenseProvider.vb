' Obtains and returns a station license through a licensing client library loaded at runtime by
' reflection, so the library needs no compile-time reference. Init must run first. It creates the
' client connection object, which RequestStationLicense and ReleaseStationLicense then call
' late-bound.
Imports System.Reflection
Imports Galtarix.AC7.BatchDef

Public Class KCStationLicenseProvider

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub Init(ByVal ID As String)
        Dim sACLicClntPath As String
        Dim asmACLicClnt As Assembly

        sACLicClntPath = AscentInfo.ExePath & "\ACLicClnt.dll"
        asmACLicClnt = Assembly.LoadFrom(sACLicClntPath)
        Try
            Dim typeLicencesEngineClusteredConnect As Type
            typeLicencesEngineClusteredConnect = asmACLicClnt.GetType("Galtarix.ASBU.ACLicClnt.LicClientClusteredConnection", True)
            Dim oArgList As Object() = New Object() {ID}
            ' If creating or initializing the connection with the given ID fails, it is retried
            ' once with the machine name. A failure on that retry propagates to the caller.
            Try
                m_LicClientClusteredConnection = asmACLicClnt.CreateInstance("Galtarix.ASBU.ACLicClnt.LicClientClusteredConnection", True, BindingFlags.CreateInstance, Nothing, oArgList, Nothing, Nothing)
                m_LicClientClusteredConnection.Init()
            Catch e As Exception
                oArgList(0) = System.Environment.MachineName
                m_LicClientClusteredConnection = asmACLicClnt.CreateInstance("Galtarix.ASBU.ACLicClnt.LicClientClusteredConnection", True, BindingFlags.CreateInstance, Nothing, oArgList, Nothing, Nothing)
                m_LicClientClusteredConnection.Init()
            End Try
        Catch e As Exception
            Throw e
        End Try
    End Sub

    Public Sub RequestStationLicense()

        Dim nNumAvailableLicense As Integer
        nNumAvailableLicense = 0
        ' Asks for one license of feature STATIONLICID; the available-count output is not read
        ' afterwards.
        m_LicClientClusteredConnection.RequestClusteredFeatureLicenses(STATIONLICID, 1, nNumAvailableLicense)
    End Sub

    Public Sub ReleaseStationLicense()

        Dim nNumAvailableLicense As Integer
        nNumAvailableLicense = 0
        ' Releasing uses the same call with a requested count of 0.
        m_LicClientClusteredConnection.RequestClusteredFeatureLicenses(STATIONLICID, 0, nNumAvailableLicense)
    End Sub

    Private m_LicClientClusteredConnection As Object = Nothing
    Private Const STATIONLICID As Integer = 35

End Class
