Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCode(), _
     Global.System.CodeDom.Compiler.GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0")> _
    Friend Class dlgSetupLogin_lng

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
        End Sub

        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ServiceConfiguration.dlgSetupLogin_lng", GetType(dlgSetupLogin_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property DecryptionFailed() As String
            Get
                Return ResourceManager.GetString("DecryptionFailed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultLanguage() As String
            Get
                Return ResourceManager.GetString("DefaultLanguage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EncryptionFailed() As String
            Get
                Return ResourceManager.GetString("EncryptionFailed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EXT_ServiceDisplayName() As String
            Get
                Return ResourceManager.GetString("EXT_ServiceDisplayName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GroupHeader_LogonCapture() As String
            Get
                Return ResourceManager.GetString("GroupHeader_LogonCapture", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property KBLearningServiceName() As String
            Get
                Return ResourceManager.GetString("KBLearningServiceName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LocalSystemAccount() As String
            Get
                Return ResourceManager.GetString("LocalSystemAccount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MainFormCaption() As String
            Get
                Return ResourceManager.GetString("MainFormCaption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_CancelChanges() As String
            Get
                Return ResourceManager.GetString("Msg_CancelChanges", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_ErrorCanNotAcessMemory() As String
            Get
                Return ResourceManager.GetString("Msg_ErrorCanNotAcessMemory", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_ErrorServerRegistry() As String
            Get
                Return ResourceManager.GetString("Msg_ErrorServerRegistry", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_ErrorServerRegistryAutoBatchStart() As String
            Get
                Return ResourceManager.GetString("Msg_ErrorServerRegistryAutoBatchStart", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_ErrorServerRegistryBatchMode() As String
            Get
                Return ResourceManager.GetString("Msg_ErrorServerRegistryBatchMode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_ErrorServerRegistryLanguage() As String
            Get
                Return ResourceManager.GetString("Msg_ErrorServerRegistryLanguage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_ErrorServerRegistryMaxCPU() As String
            Get
                Return ResourceManager.GetString("Msg_ErrorServerRegistryMaxCPU", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_ErrorServerRegistryMaxMemory() As String
            Get
                Return ResourceManager.GetString("Msg_ErrorServerRegistryMaxMemory", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_ErrorServerRegistryUserName() As String
            Get
                Return ResourceManager.GetString("Msg_ErrorServerRegistryUserName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_ErrorServerRegistryUserPassword() As String
            Get
                Return ResourceManager.GetString("Msg_ErrorServerRegistryUserPassword", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_NotEnoughMemory() As String
            Get
                Return ResourceManager.GetString("Msg_NotEnoughMemory", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_PasswordsNotIdenticalAC() As String
            Get
                Return ResourceManager.GetString("Msg_PasswordsNotIdenticalAC", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_RestartManually() As String
            Get
                Return ResourceManager.GetString("Msg_RestartManually", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_RestartNow() As String
            Get
                Return ResourceManager.GetString("Msg_RestartNow", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_RestartService() As String
            Get
                Return ResourceManager.GetString("Msg_RestartService", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_RestartServices() As String
            Get
                Return ResourceManager.GetString("Msg_RestartServices", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_UsernameCannotBeEmpty() As String
            Get
                Return ResourceManager.GetString("Msg_UsernameCannotBeEmpty", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ready() As String
            Get
                Return ResourceManager.GetString("Ready", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SchedulerServiceName() As String
            Get
                Return ResourceManager.GetString("SchedulerServiceName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ServiceIsRestarted() As String
            Get
                Return ResourceManager.GetString("ServiceIsRestarted", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ServicesAreRestarted() As String
            Get
                Return ResourceManager.GetString("ServicesAreRestarted", resourceCulture)
            End Get
        End Property

    End Class

End Namespace
