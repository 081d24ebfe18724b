' Builds a recognition profile from a data element, reading its name and numeric type and, for OMR
' profiles only, a threshold, true and false values and a confidence algorithm. Instances are
' read-only after construction. ACIndexZone looks a profile up by name and uses its threshold and
' algorithm to score marks.
Option Strict On
Option Explicit On


Public Class ACRecoProfile

  Private m_Name As String
  Private m_Type As Integer
  Private m_Threshold As Integer
  Private m_FalseValue As String
  Private m_TrueValue As String
  Private m_IsOMR As Boolean
  Private m_eOMRConfidenceAlgorithm As eOMRConfidenceAlgorithm = eOMRConfidenceAlgorithm.PixelPercentageFilled

  Private m_Filled As Boolean
  Private m_DropOut As Boolean
  Private m_Rotation As Boolean

  Public Const XML_Name As String = "RecognitionProfile"
  Public Const XML_Collection As String = "RecognitionProfiles"

  Public Sub New(ByVal oRecoProfile As DBLiteOpt.ACDataElement)
    Dim oOmrOptions As DBLiteOpt.ACDataElement

    m_Name = oRecoProfile.AttributeValue("Name")
    ' CInt throws on non-numeric text, so a bad Type stops construction.
    m_Type = CInt(oRecoProfile.AttributeValue("Type"))

    If m_Type = CInt(eRecoProfiles.OMR) Then
      oOmrOptions = oRecoProfile.FindChildElementByName("OmrOptions")

      ' Without OmrOptions the profile is still OMR, with threshold 100, no true or false values
      ' and the default PixelPercentageFilled algorithm.
      If oOmrOptions Is Nothing Then
        m_Threshold = 100
      Else
        ' A whole percent taken from the Shape attribute; ACIndexZone divides it by 100, so 70
        ' becomes 0.70.
        m_Threshold = CInt(oOmrOptions.AttributeValue("Shape"))

        m_FalseValue = oOmrOptions.AttributeValue("FalseValue")
        m_TrueValue = oOmrOptions.AttributeValue("TrueValue")

        ' Converted from numeric text. A number outside 1 to 4 is stored unchecked, matches no
        ' Case in ACIndexZone.SetBlackness and gives confidence 0.
        m_eOMRConfidenceAlgorithm = CType(oOmrOptions.AttributeValue("ConfidenceAlgorithm"), eOMRConfidenceAlgorithm)
      End If

      m_IsOMR = True

    Else
      ' not an OMR Reco profile
      m_Threshold = 100
      m_IsOMR = False
    End If

  End Sub

  Public ReadOnly Property Name() As String
    Get
      Return (Me.m_Name)
    End Get
  End Property

  Public ReadOnly Property Type() As Integer
    Get
      Return (Me.m_Type)
    End Get
  End Property

  Public ReadOnly Property Threshold() As Integer
    Get
      Return (Me.m_Threshold)
    End Get
  End Property

  Public ReadOnly Property FalseValue() As String
    Get
      Return (Me.m_FalseValue)
    End Get
  End Property

  Public ReadOnly Property TrueValue() As String
    Get
      Return (Me.m_TrueValue)
    End Get
  End Property

  ' whether or not this is an OMR reco profile
  Public ReadOnly Property IsOMR() As Boolean
    Get
      Return (Me.m_IsOMR)
    End Get
  End Property

  Public ReadOnly Property OMRConfidenceAlgorithm() As eOMRConfidenceAlgorithm
    Get
      Return (m_eOMRConfidenceAlgorithm)
    End Get
  End Property


  Public Enum eOMRConfidenceAlgorithm
    PixelPercentageFilled = 1
    ProbabilityZoneMarked = 2
    Marked100NotMarked0 = 3    ' 2-state, 100 or 0
    DifferenceFromThreshold = 4
  End Enum

  Public Enum eRecoProfiles
    GaltarixManual = 1
    ''' <summary>
    ''' Unnumbered members follow the previous value, so these two are 2 and 3.
    ''' </summary>
    GaltarixFormIdentification
    GaltarixOCRZonal
    OMR = 5
    Galtarix3Of9BarCode = 7
  End Enum

End Class
