Option Strict On
Option Explicit On

Namespace My.Resources.dlgAddView_lng

    '''<summary>
    '''  The strings of dlgAddView (dlgAddView_lng.resx).
    '''</summary>
    Friend Class dlgAddView_lng

        Private Shared resourceMan As System.Resources.ResourceManager

        Friend Shared ReadOnly Property ResourceManager() As System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgAddView_lng", GetType(dlgAddView_lng).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Shared ReadOnly Property DialogTitle_SelectPath() As String
            Get
                Return ResourceManager.GetString("DialogTitle_SelectPath")
            End Get
        End Property

        Friend Shared ReadOnly Property LabelText() As String
            Get
                Return ResourceManager.GetString("LabelText")
            End Get
        End Property

        Friend Shared ReadOnly Property LabelImage() As String
            Get
                Return ResourceManager.GetString("LabelImage")
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Error_View_Exists() As String
            Get
                Return ResourceManager.GetString("Msg_Error_View_Exists")
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Error_NoLearnsetPathSpecified() As String
            Get
                Return ResourceManager.GetString("Msg_Error_NoLearnsetPathSpecified")
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Error_SpecifiedLearnsetPathNotValid() As String
            Get
                Return ResourceManager.GetString("Msg_Error_SpecifiedLearnsetPathNotValid")
            End Get
        End Property
    End Class
End Namespace
