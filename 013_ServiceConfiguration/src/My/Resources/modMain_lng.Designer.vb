Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCode(), _
     Global.System.CodeDom.Compiler.GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0")> _
    Friend Class modMain_lng

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
        End Sub

        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ServiceConfiguration.modMain_lng", GetType(modMain_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorContactYourAdministrator() As String
            Get
                Return ResourceManager.GetString("ErrorContactYourAdministrator", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorStartingApplicationOEM() As String
            Get
                Return ResourceManager.GetString("ErrorStartingApplicationOEM", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NoAdminRights() As String
            Get
                Return ResourceManager.GetString("NoAdminRights", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProductNameNotFound() As String
            Get
                Return ResourceManager.GetString("ProductNameNotFound", resourceCulture)
            End Get
        End Property

    End Class

End Namespace
