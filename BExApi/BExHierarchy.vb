Imports dramevel.et.xml.de

''' <summary>
'''   Container Class for one hierarchy
''' </summary>
Public Class BExHierarchy

#Region "Attributes"

    Private pHRY As BExDeSer_Hrys
    Private pDimension As BExDimension

#End Region

#Region "Constructor"

    Friend Sub New(ByVal iDimension As BExDimension, ByVal iHry As BExDeSer_Hrys)
        pHRY = iHry
        pDimension = iDimension
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' The "no hierarchy" entry has an empty name, version and date. Passing those values selects
    ''' no hierarchy.
    ''' </summary>
    Public Sub SetHierarchy(ByVal iActive As Boolean)
        pDimension.SetHierarchy(pHRY.HIENM, iActive, pHRY.VERSION, pHRY.DATETO)
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' end date of the hierarchy
    ''' </summary>
    ''' <value></value>
    Public ReadOnly Property DateTo() As String
        Get
            Return pHRY.DATETO
        End Get
    End Property

    ''' <summary>
    ''' Name of the hierarchy
    ''' </summary>
    ''' <value></value>
    Public ReadOnly Property Name() As String
        Get
            Return pHRY.HIENM
        End Get
    End Property

    ''' <summary>
    ''' Text which can be displayed
    ''' </summary>
    ''' <value></value>
    Public Shadows ReadOnly Property Text() As String
        Get
            If pHRY.TEXT <> String.Empty Then
                Return pHRY.TEXT
            Else
                ' Without a text, the name is shown in single quotes. For example, name H1 is
                ' shown as 'H1'.
                Return "'" & Name & "'"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Version of the hierarchy
    ''' </summary>
    ''' <value></value>
    Public ReadOnly Property Version() As String
        Get
            Return pHRY.VERSION
        End Get
    End Property

#End Region

End Class
