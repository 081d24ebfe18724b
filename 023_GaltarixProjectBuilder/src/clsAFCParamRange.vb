''' <summary>
''' Holds a start, end and step for each of five numeric settings, plus one Boolean per setting and
''' two more for settings that have no range, each saying whether that setting is tested; the
''' constructor fills every field with defaults and sets all flags to True.
''' </summary>
Friend Class clsAFCParamRange
    Public m_MaxFeaturesStart, m_MaxFeaturesEnd, m_MaxFeaturesStep As Integer
    Public m_bTestMaxFeatures, m_bTestMinFeatureLen, m_bTestMaxFeatureLen, m_bTestMinFeatureFreq, m_bTestMinClassEntropy, m_bTestUseWords, m_bTestFuzzyStringMatch As Boolean
    Public m_MinFeatureLenStart, m_MinFeatureLenEnd, m_MinFeatureLenStep As Integer
    Public m_MaxFeatureLenStart, m_MaxFeatureLenEnd, m_MaxFeatureLenStep As Integer
    Public m_MinFeatureFreqStart, m_MinFeatureFreqEnd, m_MinFeatureFreqStep As Integer
    Public m_MinClassEntropyStart, m_MinClassEntropyEnd, m_MinClassEntropyStep As Double

    Sub New()
        Class_Initialize_Renamed()
    End Sub
    ''' <summary>
    ''' Called only from the constructor. The entropy range uses Double fields so it can hold
    ''' fractional bounds and steps such as 0.1, while the other four ranges are whole numbers.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        m_MaxFeaturesStart = 1000
        m_MaxFeaturesEnd = 10000
        m_MaxFeaturesStep = 1000
        m_MinFeatureLenStart = 3
        m_MinFeatureLenEnd = 5
        m_MinFeatureLenStep = 1
        m_MaxFeatureLenStart = 16
        m_MaxFeatureLenEnd = 64
        m_MaxFeatureLenStep = 8
        m_MinFeatureFreqStart = 2
        m_MinFeatureFreqEnd = 5
        m_MinFeatureFreqStep = 1
        m_MinClassEntropyStart = 0.2
        m_MinClassEntropyEnd = 0.8
        m_MinClassEntropyStep = 0.1
        m_bTestMaxFeatures = True
        m_bTestMinFeatureLen = True
        m_bTestMaxFeatureLen = True
        m_bTestMinFeatureFreq = True
        m_bTestMinClassEntropy = True
        m_bTestUseWords = True
        m_bTestFuzzyStringMatch = True
    End Sub
End Class
