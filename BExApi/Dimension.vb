' Wraps a dimension's deserialized node-type records in a lookup keyed by node-type name, and
' reads each record's presentation settings as the dimension's enums. BExNodeTypes is filled by
' CreateFromDeSer, which builds one BExNodeType per record and gives each the owning dimension;
' callers then enumerate it or index it by name. BExNodeType turns the single CHAPRSNT code into
' two separate values, a presentation and a text type. SetPresentation works the other way: it
' builds a SET_PRESENTATION parameter set from the dimension, data provider and workbook names and
' hands it to the application's Process.
Imports dramevel.bi.et.analyzer.selector
Imports dramevel.bi.et.analyzer.common
Imports dramevel.bi.et.analyzer.controlinterface

#Region "BExNodeTypes"
'''<summary>
''' Collection of BExNodeTypes
''' </summary>
''' 
Public Class BExNodeTypes
    Implements IEnumerable
    ''' <summary>
    ''' Hashtable keyed by each record's NCHANM with BExNodeType values; with the default comparer
    ''' the keys are case-sensitive.
    ''' </summary>
    Private pNodeTypes As IDictionary
    Private pDimension As BExDimension

    Friend Sub New(ByVal iDimension As BExDimension)
        pDimension = iDimension
        pNodeTypes = New Hashtable()
    End Sub

    ''' <summary>
    ''' Yields only the BExNodeType values, in Hashtable order, which need not match the order of
    ''' the deserialized array.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return pNodeTypes.Values.GetEnumerator()
    End Function

    ''' <summary>
    ''' A Nothing array leaves the collection unchanged. Hashtable.Add throws on a duplicate NCHANM,
    ''' so a repeated name, or a second call with names already loaded, stops the load with the
    ''' earlier records already added.
    ''' </summary>
    Friend Sub CreateFromDeSer(ByVal iNodeType() As BExDeSer_NodeType)
        If iNodeType IsNot Nothing Then
            Dim lNodeType As BExDeSer_NodeType
            For Each lNodeType In iNodeType
                pNodeTypes.Add(lNodeType.NCHANM, New BExNodeType(pDimension, lNodeType))
            Next
        End If
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return pNodeTypes.Count
        End Get
    End Property

    Default Public ReadOnly Property NodeType(ByVal iNodeTypeName As String) As BExNodeType
        Get
            ' Hashtable returns Nothing for an absent key, so an unknown name gives Nothing rather
            ' than an exception.
            Return CType(pNodeTypes.Item(iNodeTypeName), BExNodeType)
        End Get
    End Property

End Class
#End Region

#Region "BExNodeType"
''' <summary>
''' Node type informations, which are differen to the Dimension informations
''' e.g. Presentation
''' </summary>
Public Class BExNodeType
    ''' <summary>
    ''' The deserialized record is kept as is, and every property reads from it on each call.
    ''' </summary>
    Private pNodeType As BExDeSer_NodeType
    Private pDimension As BExDimension

    Public ReadOnly Property Name() As String
        Get
            Return pNodeType.NCHANM
        End Get
    End Property
    ''' <summary>
    ''' Dimension, the NodeType belongs to
    ''' </summary>
    Public ReadOnly Property Dimension() As BExDimension
        Get
            Return pDimension
        End Get
    End Property

    ''' <summary>
    ''' Presentation setting
    ''' </summary>
    Public ReadOnly Property Presentation() As BExDimension.BExDimensionPresentation
        Get
            ' Several codes share a presentation and differ only in TextType. For example, "4"
            ' gives Text with a Long text type and "5" gives Text with Middle. If RaiseXMessage
            ' returns for an unknown code, the getter ends without a Return and yields the enum's
            ' default value.
            Select Case pNodeType.CHAPRSNT
                Case "6"
                    Return BExDimension.BExDimensionPresentation.None 'unknown / not set
                Case "0"
                    Return BExDimension.BExDimensionPresentation.KeyText
                Case "1"
                    Return BExDimension.BExDimensionPresentation.Text
                Case "2"
                    Return BExDimension.BExDimensionPresentation.Key
                Case "3"
                    Return BExDimension.BExDimensionPresentation.TextKey
                Case "4"
                    Return BExDimension.BExDimensionPresentation.Text
                Case "5"
                    Return BExDimension.BExDimensionPresentation.Text
                Case "B"
                    Return BExDimension.BExDimensionPresentation.TextKey
                Case "C"
                    Return BExDimension.BExDimensionPresentation.TextKey
                Case "D"
                    Return BExDimension.BExDimensionPresentation.TextKey
                Case "E"
                    Return BExDimension.BExDimensionPresentation.KeyText
                Case "7"
                    Return BExDimension.BExDimensionPresentation.Text
                Case "F"
                    Return BExDimension.BExDimensionPresentation.KeyText
                Case "G"
                    Return BExDimension.BExDimensionPresentation.KeyText
                Case Else
                    BExXMessage.RaiseXMessage(New Exception("Invalid IobjPrsnt in BExDimension, Presentation"))
            End Select
        End Get
    End Property

    Public ReadOnly Property Text() As String
        Get
            ' VB string comparison treats Nothing as empty, so a missing text also falls back to
            ' the quoted name, e.g. a node type named ABC gives 'ABC'.
            If pNodeType.IOBJTXT <> String.Empty Then
                Return pNodeType.IOBJTXT
            Else
                Return "'" & Name & "'"
            End If
        End Get
    End Property

    Public ReadOnly Property TextType() As BExDimension.BExDimensionTextType
        Get
            ' Uses the same codes as Presentation, so the two properties together describe one
            ' setting. For example, "B", "C" and "D" all give TextKey, and they differ here as
            ' Short, Middle and Long.
            Select Case pNodeType.CHAPRSNT
                Case "6"
                    Return BExDimension.BExDimensionTextType.Default 'unknown / not set
                Case "0"
                    Return BExDimension.BExDimensionTextType.Default
                Case "1"
                    Return BExDimension.BExDimensionTextType.Default
                Case "2"
                    Return BExDimension.BExDimensionTextType.Default
                Case "3"
                    Return BExDimension.BExDimensionTextType.Default
                Case "4"
                    Return BExDimension.BExDimensionTextType.Long
                Case "5"
                    Return BExDimension.BExDimensionTextType.Middle
                Case "B"
                    Return BExDimension.BExDimensionTextType.Short
                Case "C"
                    Return BExDimension.BExDimensionTextType.Middle
                Case "D"
                    Return BExDimension.BExDimensionTextType.Long
                Case "E"
                    Return BExDimension.BExDimensionTextType.Short
                Case "7"
                    Return BExDimension.BExDimensionTextType.Short
                Case "F"
                    Return BExDimension.BExDimensionTextType.Middle
                Case "G"
                    Return BExDimension.BExDimensionTextType.Long
                Case Else
                    BExXMessage.RaiseXMessage(New Exception("Invalid IobjPrsnt in BExDimension, TextType"))
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Friend, so in the code shown node types are created only by BExNodeTypes.CreateFromDeSer.
    ''' </summary>
    Friend Sub New(ByVal iDimension As BExDimension, ByVal iNodeType As BExDeSer_NodeType)
        pNodeType = iNodeType
        pDimension = iDimension
    End Sub


    ''' <summary>
    ''' The presentation and the text type combine into one keyword: the base name (KEY_TEXT, TEXT
    ''' or TEXT_KEY) plus _LG, _MD or _SH, or no suffix for Default. For example, KeyText with
    ''' Middle sends KEY_TEXT_MD. Key ignores iTextType.
    ''' </summary>
    Public Sub SetPresentation(ByVal iPresentation As BExAttribute.BExPresentation, Optional ByVal iTextType As BExDimension.BExDimensionTextType = BExDimension.BExDimensionTextType.Default)
        Dim lParameter As BExParameter = New BExParameter
        lParameter.Add("CMD", "SET_PRESENTATION")
        ' IOBJNM names the owning dimension's InfoObject and NODE_IOBJNM names this node type, so
        ' the command is aimed at the node type within that dimension.
        lParameter.Add("IOBJNM", pDimension.InfoObject)
        lParameter.Add("NODE_IOBJNM", Name)
        lParameter.Add("DATA_PROVIDER", Dimension.Request.DataProvider.Name)
        lParameter.Add("WORKBOOK_NAME", Dimension.Request.DataProvider.Application.Name)

        Select Case iPresentation
            Case BExAttribute.BExPresentation.Key
                lParameter.Add("PRESENTATION", "KEY")
            Case BExAttribute.BExPresentation.KeyText
                Select Case iTextType
                    Case BExDimension.BExDimensionTextType.Default
                        lParameter.Add("PRESENTATION", "KEY_TEXT")
                    Case BExDimension.BExDimensionTextType.Long
                        lParameter.Add("PRESENTATION", "KEY_TEXT_LG")
                    Case BExDimension.BExDimensionTextType.Middle
                        lParameter.Add("PRESENTATION", "KEY_TEXT_MD")
                    Case BExDimension.BExDimensionTextType.Short
                        lParameter.Add("PRESENTATION", "KEY_TEXT_SH")
                End Select
            Case BExAttribute.BExPresentation.Text
                Select Case iTextType
                    Case BExDimension.BExDimensionTextType.Default
                        lParameter.Add("PRESENTATION", "TEXT")
                    Case BExDimension.BExDimensionTextType.Long
                        lParameter.Add("PRESENTATION", "TEXT_LG")
                    Case BExDimension.BExDimensionTextType.Middle
                        lParameter.Add("PRESENTATION", "TEXT_MD")
                    Case BExDimension.BExDimensionTextType.Short
                        lParameter.Add("PRESENTATION", "TEXT_SH")
                End Select
            Case BExAttribute.BExPresentation.TextKey
                Select Case iTextType
                    Case BExDimension.BExDimensionTextType.Default
                        lParameter.Add("PRESENTATION", "TEXT_KEY")
                    Case BExDimension.BExDimensionTextType.Long
                        lParameter.Add("PRESENTATION", "TEXT_KEY_LG")
                    Case BExDimension.BExDimensionTextType.Middle
                        lParameter.Add("PRESENTATION", "TEXT_KEY_MD")
                    Case BExDimension.BExDimensionTextType.Short
                        lParameter.Add("PRESENTATION", "TEXT_KEY_SH")
                End Select
        End Select

        lParameter.Add("ACTIVE", "X")
        ' The parameter set goes to the Process of the same application that supplied
        ' WORKBOOK_NAME, reached through the dimension's request and data provider.
        Dimension.Request.DataProvider.Application.Process(lParameter)
    End Sub
End Class
#End Region
