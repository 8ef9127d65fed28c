''' <summary>
''' Keeps one shared CAO engine in m_caoEng, which stays Nothing until InitCaoEngine runs.
''' </summary>
Module modMain

    '============================================================================
    ' EXPORTED GLOBAL VARIABLES
    '============================================================================
    Public m_caoEng As ORiN2.interop.CAO.CaoEngine

    '============================================================================
    ' FUNCTION DEFINITIONS
    '============================================================================
    Public Sub InitCaoEngine()
        ' Each call replaces the engine with a new instance, and earlier references still point to
        ' the old one.
        m_caoEng = New ORiN2.interop.CAO.CaoEngineClass()
    End Sub

End Module
