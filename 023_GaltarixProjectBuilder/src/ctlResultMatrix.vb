' Hosts an error matrix beside a companion control that manages its views, and passes matrix box
' clicks on to the host as one BoxClicked event. DisplayErrorMatrix must run first. It fills the
' matrix from a document tree and project and hands the filled matrix to the companion control. It
' also records the training-set flag and view index that later clicks carry. Clear empties both
' controls, and help opens at a fixed context id.
Option Strict On
Option Explicit On 

Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.AFC
Imports Galtarix.Cascade.Stat
Imports Microsoft.VisualBasic
Imports Galtarix.Shared
Imports Galtarix.OEM

Public Class ctlResultMatrix

#Region " Declarations"

    ''' <summary>
    ''' Passed to BoxClicked subscribers: the two class ids reported for the clicked box, the matrix
    ''' itself, the mouse button, and the training flag and view index recorded by the last
    ''' DisplayErrorMatrix.
    ''' </summary>
    Public Class BoxClickArgs
        Public SrcClassId As Integer
        Public ClsClassId As Integer
        Public ResMatrix As AxCscErrorMatrix
        Public MouseButton As Integer
        Public SelectedViewIndex As Integer
        Public IsTrainingSet As Boolean
        Public Sub New(ByVal pSrcClassId As Integer, _
                ByVal pClsClassid As Integer, _
                ByVal pResMatrix As AxCscErrorMatrix, _
                ByVal lMouseButton As Integer, _
                ByVal bIsTrainingSet As Boolean, _
                ByVal lSelectedViewIndex As Integer)

            Me.SrcClassId = pSrcClassId
            Me.ClsClassId = pClsClassid
            Me.ResMatrix = pResMatrix
            Me.MouseButton = lMouseButton
            Me.IsTrainingSet = bIsTrainingSet
            Me.SelectedViewIndex = lSelectedViewIndex

        End Sub
    End Class

    Private m_oProject As CscProject
    ''' <summary>
    ''' These stay False and 0 until DisplayErrorMatrix runs, so any click before then reports those
    ''' defaults.
    ''' </summary>
    Private m_bIsTrainingSet As Boolean
    Private m_SelectedViewIndex As Integer
    Private Const nCONTEXTID As Integer = 6501
    Public Event BoxClicked(ByVal e As ctlResultMatrix.BoxClickArgs)

#End Region

    Public Sub Clear()
        CscErrorMatrix1.Clear()
        CtlResultMatrixControl1.Clear()
    End Sub
    Friend Sub InternalShowHelp()
        Galtarix.Shared.modHelp.ShowHelp(0, nCONTEXTID, _
        System.Reflection.Assembly.GetExecutingAssembly(), modMain.m_IOEM.MsgBoxTitle, "")
    End Sub

    ''' <summary>
    ''' The matrix is displayed before it is passed to Initialize, and the view index is read only
    ''' after Initialize, so the stored index reflects the companion control as initialized.
    ''' </summary>
    Public Sub DisplayErrorMatrix(ByVal RootDoc As CscDocNode, ByVal Proj As CscProject, ByVal SpeedPerDoc As Single, ByVal bUseHierarchicalClassification As Boolean, ByVal bIsTrainingSet As Boolean)
        m_oProject = Proj
        CscErrorMatrix1.UseHierarchicalClassification = bUseHierarchicalClassification
        CscErrorMatrix1.Display(CType(m_oProject, Galtarix.Cascade.Stat.ICscProject), CType(RootDoc, Galtarix.Cascade.Stat.ICscDocNode))
        CtlResultMatrixControl1.Initialize(RootDoc, Proj, CscErrorMatrix1, SpeedPerDoc)
        m_bIsTrainingSet = bIsTrainingSet
        m_SelectedViewIndex = CtlResultMatrixControl1.GetSelectedViewIndex()
    End Sub

    Public Sub RefreshResultMatrix()
        CtlResultMatrixControl1.RefreshRM()
    End Sub
    Public Sub UpdateViews(ByVal oProject As CscProject, ByVal ViewOptions As Collection)

        CtlResultMatrixControl1.UpdateViews(oProject, ViewOptions)
    End Sub
    ''' <summary>
    ''' Queries the companion control live, unlike the index stored at display time, which click
    ''' events carry.
    ''' </summary>
    Public Function GetSelectedViewIndex() As Integer
        Return CtlResultMatrixControl1.GetSelectedViewIndex()
    End Function
    Private Sub CscErrorMatrix1_BoxClicked(ByVal sender As System.Object, ByVal e As Galtarix.Cascade.Stat._ICscErrorMatrixEvents_BoxClickedEvent) Handles CscErrorMatrix1.BoxClicked

        ' Raising inside Try means an exception thrown by any subscriber is caught here: the
        ' cursor is reset to default and the error is shown in a dialog rather than passed back
        ' into the matrix control's event.
        Try
            RaiseEvent BoxClicked(New BoxClickArgs(e.srcClassId, e.clsClassId, CscErrorMatrix1, e.mouseButton, m_bIsTrainingSet, m_SelectedViewIndex))
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", "", False)

        End Try

    End Sub

    Private Sub CscErrorMatrix1_BoxDblClicked(ByVal sender As System.Object, ByVal e As Galtarix.Cascade.Stat._ICscErrorMatrixEvents_BoxDblClickedEvent) Handles CscErrorMatrix1.BoxDblClicked

    End Sub

End Class
