' Wraps one BExDeSer_Ranges record, a rectangle from X1..X2 by Y1..Y2 with a content code and a VB
' format string, and derives a style name from the content code. The style is chosen once in the
' constructor, so later coordinate edits never change it. The coordinate setters write into the
' held record, and Serialize returns that record, so shifts and splits made by BExFormats during
' row or column insertion carry through to serialization.
Imports dramevel.bi.et.Communication

Public Class BExFormat

    Private pRange As BExDeSer_Ranges
    Private pContent As String

    ''' <summary>
    ''' Friend, so instances are built only inside this assembly from an existing record, for
    ''' example by BExFormats when loading, appending, inserting or cutting a subset.
    ''' </summary>
    Friend Sub New(ByVal iRange As BExDeSer_Ranges)
        pRange = iRange
        ' The match is on the whole four-character code. Several codes share one style: for
        ' example "TNNN" and "TNNX" both yield the same item style, and "TH1N" and "TH1X" yield
        ' the same level-0 style.
        Select Case pRange.CONTENT
            Case "NNNN"
                pContent = "SAPBEXstdData"
            Case "NTNN"
                pContent = "SAPBEXaggData"
            Case "TNNN"
                pContent = "SAPBEXstdItem"
            Case "TTNN"
                pContent = "SAPBEXaggItem"
            Case "NNYN"
                pContent = "SAPBEXstdDataEmph"
            Case "NTYN"
                pContent = "SAPBEXaggDataEmph"
            Case "CHTX"
                pContent = "SAPBEXchaText"
            Case "FMTS"
                pContent = "SAPBEXformats"
            Case "UNDE"
                pContent = "SAPBEXundefined"
            Case "TH1N"
                pContent = "SAPBEXHLevel0"
            Case "TH2N"
                pContent = "SAPBEXHLevel1"
            Case "TH3N"
                pContent = "SAPBEXHLevel2"
            Case "TH4N"
                pContent = "SAPBEXHLevel3"
            Case "TNNX"
                'Result Std
                pContent = "SAPBEXstdItem"
            Case "TTNX"
                'Result Sum
                pContent = "SAPBEXaggItem"
            Case "TH1X"
                pContent = "SAPBEXHLevel0"
            Case "TH2X"
                pContent = "SAPBEXHLevel1"
            Case "TH3X"
                pContent = "SAPBEXHLevel2"
            Case "TH4X"
                pContent = "SAPBEXHLevel3"
            Case "TRNN"
                pContent = "SAPBEXresItem"
            Case "NRNN"
                pContent = "SAPBEXresData"
            Case "NRYN"
                pContent = "SAPBEXresDataEmph"
            Case "TRNX"
                pContent = "SAPBEXresItem"
            ' For each suffix 01 through 09, the "NN" and "NT" forms map to the same style, so the
            ' second character does not affect these nine styles.
            Case "NN01", "NT01"
                pContent = "SAPBEXexcGood1"
            Case "NN02", "NT02"
                pContent = "SAPBEXexcGood2"
            Case "NN03", "NT03"
                pContent = "SAPBEXexcGood3"
            Case "NN04", "NT04"
                pContent = "SAPBEXexcCritical4"
            Case "NN05", "NT05"
                pContent = "SAPBEXexcCritical5"
            Case "NN06", "NT06"
                pContent = "SAPBEXexcCritical6"
            Case "NN07", "NT07"
                pContent = "SAPBEXexcBad7"
            Case "NN08", "NT08"
                pContent = "SAPBEXexcBad8"
            Case "NN09", "NT09"
                pContent = "SAPBEXexcBad9"
            ' Any code not listed above, "PANE" included, gets the style "Normal".
            Case Else
                pContent = "Normal"
        End Select
    End Sub
    Friend Function Serialize() As BExDeSer_Ranges
        Return pRange
    End Function

    ''' <summary>
    ''' BExFormats changes these coordinates in place to shift or split ranges during insertion.
    ''' </summary>
    Public Property X1() As Integer
        Get
            Return pRange.X1
        End Get
        Set(ByVal value As Integer)
            pRange.X1 = value
        End Set
    End Property
    Public Property X2() As Integer
        Get
            Return pRange.X2
        End Get
        Set(ByVal value As Integer)
            pRange.X2 = value
        End Set
    End Property
    Public Property Y1() As Integer
        Get
            Return pRange.Y1
        End Get
        Set(ByVal value As Integer)
            pRange.Y1 = value
        End Set
    End Property
    Public Property Y2() As Integer
        Get
            Return pRange.Y2
        End Get
        Set(ByVal value As Integer)
            pRange.Y2 = value
        End Set
    End Property

    ''' <summary>
    ''' This is the style name derived in the constructor, while Content returns the raw code it
    ''' came from.
    ''' </summary>
    Public ReadOnly Property Style() As String
        Get
            Return pContent
        End Get
    End Property
    Public ReadOnly Property Content() As String
        Get
            Return pRange.CONTENT
        End Get
    End Property
    Public ReadOnly Property VBFormat() As String
        Get
            Return pRange.VBFORMAT
        End Get
    End Property

End Class
