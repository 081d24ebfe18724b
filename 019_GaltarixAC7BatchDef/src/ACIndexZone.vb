Option Explicit On

''' <summary>
''' An index zone read from a batch definition. For OMR zones it turns zone blackness into a
''' confidence. A group zone picks a value from the member zones added to it.
''' </summary>
Public Class ACIndexZone

  Private m_IndexFieldDefinitionName As String
  Private m_RecognitionProfileName As String
  Private m_PageNumber As Integer
  Private m_ZoneTop As Integer
  Private m_ZoneLeft As Integer
  Private m_ZoneWidth As Integer
  Private m_ZoneHeight As Integer
  Private m_bIsGroupMemZone As Boolean = False
  Private m_bIsOMRZone As Boolean = False
  Private m_OMRThreshold As Double
  Private m_FalseValue As String
  Private m_TrueValue As String
  Private m_Blackness As Double
  Private m_oACRecoProfile As ACRecoProfile

  Private m_bIsGroupZone As Boolean = False
  Private m_ForceDisplay As Boolean
  Private m_ConcatChar As Char
  Private m_MinSet As Integer
  Private m_MaxSet As Integer
  Private m_Algorithm As eGroupZoneAlgorithm
  Private m_GroupMemZones As List(Of ACIndexZone) = New List(Of ACIndexZone)()
  Private m_Threshold As Integer
  ''' <summary>
  ''' This stays -1 until SetBlackness runs, so -1 means no blackness has been set yet.
  ''' </summary>
  Private m_Confidence As Integer = -1

  Public Const XML_Name As String = "IndexZone"
  Public Const XML_Collection As String = "IndexZone"

  Public ReadOnly Property IndexFieldDefinitionName() As String
    Get
      Return Me.m_IndexFieldDefinitionName
    End Get
  End Property

  Public ReadOnly Property RecognitionProfileName() As String
    Get
      Return Me.m_RecognitionProfileName
    End Get
  End Property

  Public ReadOnly Property PageNumber() As Integer
    Get
      Return Me.m_PageNumber
    End Get
  End Property

  Public ReadOnly Property ZoneTop() As Integer
    Get
      Return Me.m_ZoneTop
    End Get
  End Property

  Public ReadOnly Property ZoneLeft() As Integer
    Get
      Return Me.m_ZoneLeft
    End Get
  End Property

  Public ReadOnly Property ZoneWidth() As Integer
    Get
      Return Me.m_ZoneWidth
    End Get
  End Property

  Public ReadOnly Property ZoneHeight() As Integer
    Get
      Return Me.m_ZoneHeight
    End Get
  End Property

  Public Function IsOMRZone() As Boolean
    Return (Me.m_bIsOMRZone)
  End Function

  Public ReadOnly Property OMRConfidenceAlgorithm() As ACRecoProfile.eOMRConfidenceAlgorithm
    Get
      Return m_oACRecoProfile.OMRConfidenceAlgorithm()
    End Get
  End Property

  Public ReadOnly Property OMRThreshold() As Double
    Get
      Return Me.m_OMRThreshold
    End Get
  End Property

  Public ReadOnly Property FalseValue() As String
    Get
      Return Me.m_FalseValue
    End Get
  End Property

  Public ReadOnly Property TrueValue() As String
    Get
      Return Me.m_TrueValue
    End Get
  End Property

  Public ReadOnly Property IsGroupZone() As Boolean
    Get
      Return m_bIsGroupZone
    End Get
  End Property

  Public Property IsGroupMemZone() As Boolean
    Get
      Return Me.m_bIsGroupMemZone
    End Get
    Set(ByVal Value As Boolean)
      Me.m_bIsGroupMemZone = Value
    End Set
  End Property

  ''' <summary>
  ''' This flags the member, so the zone records that it belongs to a group.
  ''' </summary>
  Public Sub AddGroupMemZone(ByVal oGroupMemZone As ACIndexZone)
    oGroupMemZone.IsGroupMemZone = True
    Me.m_GroupMemZones.Add(oGroupMemZone)
  End Sub

  Public Sub New(ByVal oIndexZoneElement As DBLiteOpt.ACDataElement, ByVal oACSetup As ACSetup)
    Dim oGroupIndexZoneElement As DBLiteOpt.ACDataElement

    m_IndexFieldDefinitionName = oIndexZoneElement.AttributeValue("IndexFieldDefinitionName")
    m_RecognitionProfileName = oIndexZoneElement.AttributeValue("RecognitionProfileName")
    m_PageNumber = oIndexZoneElement.AttributeValue("PageNumber")
    m_ZoneLeft = oIndexZoneElement.AttributeValue("ZoneLeft")
    m_ZoneTop = oIndexZoneElement.AttributeValue("ZoneTop")
    m_ZoneWidth = oIndexZoneElement.AttributeValue("ZoneWidth")
    m_ZoneHeight = oIndexZoneElement.AttributeValue("ZoneHeight")
    m_oACRecoProfile = oACSetup.GetRecoProfileByName(m_RecognitionProfileName)
    ' The profile's IsOMR alone decides whether the OmrIndexZone child is read.
    m_bIsOMRZone = m_oACRecoProfile.IsOMR

    ' get OMR data here
    If m_bIsOMRZone Then
      Dim oOmrIndexZone As DBLiteOpt.ACDataElement

      oOmrIndexZone = oIndexZoneElement.FindChildElementByName("OmrIndexZone")
      ' The profile threshold is a whole percent and is stored as a fraction, e.g. 70 becomes
      ' 0.70. m_Threshold keeps the profile's whole percent unless the zone overrides it.
      m_Threshold = m_oACRecoProfile.Threshold
      m_OMRThreshold = m_oACRecoProfile.Threshold / 100.0#

      If oOmrIndexZone IsNot Nothing Then
        ' Any positive OverrideThreshold replaces the profile threshold with this zone's own.
        If oOmrIndexZone.AttributeValue("OverrideThreshold") > 0 Then
          m_Threshold = oOmrIndexZone.AttributeValue("Threshold")
          m_OMRThreshold = m_Threshold / 100.0#
        End If

        ' Without the override, FalseValue and TrueValue stay Nothing; the profile's values are
        ' not copied here.
        If oOmrIndexZone.AttributeValue("OverrideValue") > 0 Then
          m_FalseValue = oOmrIndexZone.AttributeValue("FalseValue")
          m_TrueValue = oOmrIndexZone.AttributeValue("TrueValue")
        End If
      End If
    End If

    ' get group zone information
    oGroupIndexZoneElement = oIndexZoneElement.FindChildElementByName("GroupIndexZone")

    ' A zone is a group zone only if it has a GroupIndexZone child. Members are attached
    ' afterwards through AddGroupMemZone.
    If oGroupIndexZoneElement IsNot Nothing Then
      ' group data
      Me.m_bIsGroupZone = True
      ' Only the exact string "1" turns ForceDisplay on.
      m_ForceDisplay = (oGroupIndexZoneElement.AttributeValue("ForceDisplay").Equals("1"))
      m_ConcatChar = oGroupIndexZoneElement.AttributeValue("ConcatChar")
      m_MinSet = oGroupIndexZoneElement.AttributeValue("MinSet")
      m_MaxSet = oGroupIndexZoneElement.AttributeValue("MaxSet")
      m_Algorithm = oGroupIndexZoneElement.AttributeValue("Algorithm")
    End If

  End Sub

  ''' <summary>
  ''' This returns an empty string unless the zone is a group zone using PickBest.
  ''' </summary>
  Public Function GetValue() As String


    Dim sValue As String = ""

    If Me.m_bIsGroupZone Then
      If Me.m_Algorithm = eGroupZoneAlgorithm.PickBest Then
        Dim i As Integer
        Dim oThisZone As ACIndexZone
        Dim nThisConfidence As Integer

        For i = 0 To m_GroupMemZones.Count - 1
          oThisZone = m_GroupMemZones.Item(i)
          ' The best confidence starts at 0 and the test is strict, so members at 0 or -1 are
          ' never picked and ties keep the earlier member. The group takes the member's marked
          ' value.
          If (oThisZone.Confidence > nThisConfidence) Then
            nThisConfidence = oThisZone.Confidence
            sValue = oThisZone.TrueValue
          End If
        Next i

        Return (sValue)

      ElseIf m_Algorithm = eGroupZoneAlgorithm.Concatenate Then
        Return (sValue)
      Else
        Return (sValue)
      End If
    End If

    Return (sValue)
  End Function

  Public ReadOnly Property Confidence As Integer
    Get
      Return m_Confidence
    End Get
  End Property

  ''' <summary>
  ''' dVal is the filled fraction of the zone. Confidence comes out in 0 to 100, except that non-OMR
  ''' zones always get 0.
  ''' </summary>
  Public Sub SetBlackness(ByVal dVal As Double)
    Dim bMarked As Boolean
    Dim nPixels As Integer
    Dim nConfidence As Integer
    Dim nDelta As Integer
    Dim nRange As Integer

    m_Blackness = dVal

    If Not Me.m_bIsOMRZone Then
      m_Confidence = 0
      Exit Sub
    End If

    ' The fraction becomes a whole percent, e.g. 0.734 becomes 73. CInt rounds halves to even.
    nPixels = CInt(Me.m_Blackness * 100.0#)
    Try

      ' A reading exactly at the threshold counts as unmarked.
      If nPixels > Me.m_Threshold Then
        bMarked = True
      Else
        bMarked = False
      End If

      nDelta = Math.Abs(nPixels - Me.m_Threshold)

      ' nRange is the room on the reading's side of the threshold. With threshold 70, a marked
      ' zone has 30 and an unmarked zone has 70.
      If bMarked Then
        nRange = 100 - m_Threshold
      Else
        nRange = m_Threshold
      End If

      Select Case Me.m_oACRecoProfile.OMRConfidenceAlgorithm
        Case ACRecoProfile.eOMRConfidenceAlgorithm.PixelPercentageFilled
          nConfidence = nPixels
          Exit Select
        Case ACRecoProfile.eOMRConfidenceAlgorithm.ProbabilityZoneMarked
          ' For threshold 70 and reading 85, the curve gives 46 and the result is 96. For reading
          ' 40, the curve gives 45 and the result is 50 - 45 = 5.
          nConfidence = GetBoostedLogCurve(nDelta, nRange, 50)
          If bMarked Then
            nConfidence += 50
          Else
            nConfidence = 50 - nConfidence
          End If

          Exit Select
        Case ACRecoProfile.eOMRConfidenceAlgorithm.Marked100NotMarked0
          If bMarked Then
            nConfidence = 100
          Else
            nConfidence = 0
          End If


          Exit Select
        Case ACRecoProfile.eOMRConfidenceAlgorithm.DifferenceFromThreshold
          ' For threshold 70 and reading 85, this gives 90 + 150 / 25 = 96.
          nConfidence = GetBoostedLogCurve(nDelta, nRange, 100)
          Exit Select
      End Select

      ' The result is clamped to 0 to 100. For example, a curve of 60 plus 50 becomes 100.
      If nConfidence > 100 Then
        nConfidence = 100
      End If
      If nConfidence < 0 Then
        nConfidence = 0
      End If

      m_Confidence = nConfidence

    Catch ex As Exception
      m_Confidence = 0
    End Try

  End Sub

  ''' <summary>
  ''' This also stores the blackness and confidence on the zone, just as SetBlackness does.
  ''' </summary>
  Public Function GetConfidence(ByVal dBlackness As Double) As Integer

    SetBlackness(dBlackness)

    Return m_Confidence

  End Function


  Public Enum eGroupZoneAlgorithm
    PickBest = 0
    Concatenate = 1
  End Enum


  ''' <summary>
  ''' this routine gets a delta (difference) between a nominal
  ''' threshold, nValue, and the threshold. nMax is the maximum
  ''' delta and nFinalRange is the range of the final value in
  ''' percentage. So if boosted against the threshold, and
  ''' nFinalRange = 50, and the threshold is 70, then the
  ''' delta (nValue) will be boosted to a number in the range
  ''' of (70 - 50) to (70 + 50) = 20 to 120
  ''' The boost curve will be somewhat logarithmic in nature, providing
  ''' a boosted estimate to the actual blackness without holding too many
  ''' values (such as 15 percent and 16 percent in a 70% threshold
  ''' field) too much.
  ''' </summary>
  Private Function GetBoostedLogCurve(ByVal nValue As Integer, ByVal nMax As Integer, ByVal nFinalRange As Integer) As Integer
    Dim nKnee As Integer

    ' For nFinalRange 50 this is 40; for 100 it is 90.
    nKnee = nFinalRange - 10

    ' Deltas up to 5 scale linearly from 0 to nKnee, e.g. delta 3 with nKnee 40 gives 24.
    ' Above 5 the result starts at nKnee. When nMax is 5 the division yields infinity and CInt
    ' throws.
    If nValue > 5 Then
      Return (CInt((nKnee + (nValue * 10) / (nMax - 5))))
    Else
      Return (CInt((nValue * nKnee / 5.0#)))
    End If

  End Function

End Class
