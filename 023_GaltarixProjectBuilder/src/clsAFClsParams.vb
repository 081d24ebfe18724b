''' <summary>
''' Groups the numeric and on/off settings that bound feature extraction, such as feature count,
''' length range, minimum frequency and class entropy. IsEqual tells whether two sets of settings
''' match, and Clone builds a separate copy of them.
''' </summary>
Class clsAFClsParams
    Public m_MaxFeatures As Integer
    Public m_MinFeatureLen As Integer
    Public m_MaxFeatureLen As Integer
    Public m_MinFeatureFreq As Integer
    Public m_UseWords As Boolean
    Public m_UseFuzzyStrMatch As Boolean
    Public m_MinClassEntropy As Double
    Public m_Precision As Double

    ''' <summary>
    ''' Returns False at the first differing setting it checks; Arg is passed ByRef but is only
    ''' read, never reassigned.
    ''' </summary>
    Public Function IsEqual(ByRef Arg As clsAFClsParams) As Boolean
        If (m_MaxFeatures <> Arg.m_MaxFeatures) Then
            Return False
        ElseIf (m_MinFeatureLen <> Arg.m_MinFeatureLen) Then
            Return False
        ElseIf (m_MaxFeatureLen <> Arg.m_MaxFeatureLen) Or _
            (m_MinFeatureFreq <> Arg.m_MinFeatureFreq) Or _
            (m_UseWords <> Arg.m_UseWords) Or _
            (m_UseFuzzyStrMatch <> Arg.m_UseFuzzyStrMatch) Or _
            (m_MinClassEntropy <> Arg.m_MinClassEntropy) Then
            Return False
        End If
        Return True
    End Function

    Public Function Clone() As clsAFClsParams
        Dim p As clsAFClsParams
        ' A fresh instance, so later edits to the copy leave this one unchanged.
        p = New clsAFClsParams
        p.m_MaxFeatureLen = m_MaxFeatureLen
        p.m_MaxFeatures = m_MaxFeatures
        p.m_MinFeatureLen = m_MinFeatureLen
        p.m_MinFeatureFreq = m_MinFeatureFreq
        p.m_UseWords = m_UseWords
        p.m_UseFuzzyStrMatch = m_UseFuzzyStrMatch
        p.m_MinClassEntropy = m_MinClassEntropy
        Return p
    End Function
End Class
