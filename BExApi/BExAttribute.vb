''' <summary>
''' Describes an Attribute assigned to a dimension
''' </summary>
<ComClass(BExAttribute.ClassId, BExAttribute.InterfaceId, BExAttribute.EventsId)> _
Public Class BExAttribute

    'The GUIDs for the class, interface and events
    Public Const ClassId As String = "35C15B07-3A7B-4AD8-8020-F5293F2196DF"
    ''' <summary>
    ''' These GUIDs are the COM identity of the class; changing any of them breaks scripts and
    ''' registrations that use the current values.
    ''' </summary>
    Public Const InterfaceId As String = "CFBA82AE-E9D5-4E8B-B758-4BA7A996FF64"
    Public Const EventsId As String = "2355F654-EC98-4BCE-8FE0-10BDE828B0B2"

#Region " Private Variables for Properties "
    Private pATTRINM As String
    Private pAttributes As BExAttributes
    Private pAtr As BExDeSer_Atr
    Private pATTRITXT As String
    Private pELTUID As String
    Private pFLAT_POSIT As Int32
    Private pFLAT_S_DIR As BExSortDirection
    Private pFLAT_S_POSIT As Int32
    Private pFLAT_S_TYP As BExSortType
    Private pHidden As Boolean
    Private pIOBJPRSNT As BExPresentation
    Private pPosit As Int32
#End Region

    ''' <summary>
    ''' Creates a instance of this class. called internally
    ''' </summary>
    Friend Sub New(ByVal iAttributes As BExAttributes)
        pAttributes = iAttributes
    End Sub

    ''' <summary>
    ''' initialize the object with deserialized data
    ''' </summary>
    Friend Sub CreateFromDeSer(ByVal iAtr As BExDeSer_Atr)
        ' The received record is kept as it is for Serialize, and Text and TextType read it
        ' directly instead of the fields.
        pAtr = iAtr
        pATTRINM = iAtr.ATTRINM
        pATTRITXT = iAtr.ATTRITXT
        pELTUID = iAtr.ELTUID
        ' A missing or empty flat position leaves the field at 0; any other text must be an
        ' integer or Int32.Parse throws.
        If Not iAtr.FLAT_POSIT Is Nothing AndAlso iAtr.FLAT_POSIT <> "" Then
            pFLAT_POSIT = Int32.Parse(iAtr.FLAT_POSIT)
        End If
        If Not iAtr.FLAT_S_POSIT Is Nothing AndAlso iAtr.FLAT_S_POSIT <> "" Then
            pFLAT_S_POSIT = Int32.Parse(iAtr.FLAT_S_POSIT)
        End If
        ' Codes are matched exactly; anything else, including an empty code, becomes Unknown.
        Select Case iAtr.FLAT_S_DIR
            Case "A"
                pFLAT_S_DIR = BExSortDirection.Ascending
            Case "D"
                pFLAT_S_DIR = BExSortDirection.Descending
            Case "H"
                pFLAT_S_DIR = BExSortDirection.Hierarchy
            Case Else
                pFLAT_S_DIR = BExSortDirection.Unknown
        End Select
        Select Case iAtr.FLAT_S_TYP
            Case "K"
                pFLAT_S_TYP = BExSortType.Key
            Case "T"
                pFLAT_S_TYP = BExSortType.Text
            Case "W"
                pFLAT_S_TYP = BExSortType.Value
            Case "S"
                pFLAT_S_TYP = BExSortType.Selection
            Case Else
                pFLAT_S_TYP = BExSortType.Unknown
        End Select
        ' Only the exact flag X marks the attribute hidden; blank or any other value leaves it
        ' visible.
        If (iAtr.HIDDEN = "X") Then
            pHidden = True
        Else
            pHidden = False
        End If
        ' Several codes collapse onto the four base presentations, e.g. 4, 5 and 7 all give Text;
        ' the text length they carry is reported separately by TextType.
        Select Case iAtr.IOBJPRSNT
            Case "0"
                pIOBJPRSNT = BExPresentation.KeyText
            Case "1"
                pIOBJPRSNT = BExPresentation.Text
            Case "2"
                pIOBJPRSNT = BExPresentation.Key
            Case "3"
                pIOBJPRSNT = BExPresentation.TextKey
            Case "4"
                pIOBJPRSNT = BExPresentation.Text
            Case "5"
                pIOBJPRSNT = BExPresentation.Text
            Case "B"
                pIOBJPRSNT = BExPresentation.TextKey
            Case "C"
                pIOBJPRSNT = BExPresentation.TextKey
            Case "D"
                pIOBJPRSNT = BExPresentation.TextKey
            Case "E"
                pIOBJPRSNT = BExPresentation.KeyText
            Case "7"
                pIOBJPRSNT = BExPresentation.Text
            Case Else
                pIOBJPRSNT = BExPresentation.Key
        End Select

        ' POSIT has no empty check, unlike the flat positions, so it must always hold an integer
        ' or loading this attribute throws.
        pPosit = Int32.Parse(iAtr.POSIT)
    End Sub

    ''' <summary>
    ''' returns the serialized data. Called by the dimension
    ''' </summary>
    Friend Function Serialize() As BExDeSer_Atr
        ' Returns the record received in CreateFromDeSer; SetVisibility and SetPresentation do not
        ' change it or the fields, so it reflects the state at load time.
        Serialize = pAtr
    End Function

    ''' <summary>
    ''' Sets a attribute hidden or visible
    ''' </summary>
    ''' <param name="iValue">True = Visible, False Hidden</param>
    Public Sub SetVisibility(ByVal iValue As Boolean)
        'Builds the parameter set and passes it to the application
        Dim lParam As New BExParameter
        ' ACTIVE uses the opposite sense of the HIDDEN flag read in CreateFromDeSer: X means
        ' visible here, empty means hidden.
        Dim lValue As String
        If iValue Then
            lValue = "X"
        Else
            lValue = ""
        End If
        lParam.Add("CMD", "SET_ATTRIBUTE")
        lParam.Add("IOBJNM", Attributes.Dimension.InfoObject)
        lParam.Add("ATTRINM", AttributeName)
        lParam.Add("DATA_PROVIDER", Attributes.Dimension.Request.DataProvider.Name)
        lParam.Add("ACTIVE", lValue)
        lParam.Add("WORKBOOK_NAME", Attributes.Dimension.Request.DataProvider.Application.Name)
        ' This object's fields are not changed here; the change reaches only the application.
        ' Attributes, Dimension, Request and DataProvider must all be set or this chain throws
        ' NullReferenceException.
        Attributes.Dimension.Request.DataProvider.Application.Process(lParam)
    End Sub

    ''' <summary>
    ''' Changes the presentation of a attribute 
    ''' </summary>
    ''' <param name="iPresentation">Indicates the field(s) used for displaying the attribute values</param>
    ''' <param name="iTextType">Indicates the type of text to be displayed for an attribute value.</param>
    ''' <param name="iPosition">Indicates the position in which the attribute will be added to the axis. If you default the parameter, the attribute is placed at the end of the axis.</param>
    Public Sub SetPresentation(ByVal iPresentation As BExPresentation, Optional ByVal iTextType As BExDimension.BExDimensionTextType = BExDimension.BExDimensionTextType.Default, Optional ByVal iPosition As Int32 = 0)
        Dim lParam As New BExParameter
        lParam.Add("CMD", "SET_ATTRIBUTE")
        lParam.Add("IOBJNM", Attributes.Dimension.InfoObject)
        lParam.Add("ATTRINM", AttributeName)
        lParam.Add("DATA_PROVIDER", Attributes.Dimension.Request.DataProvider.Name)
        lParam.Add("WORKBOOK_NAME", Attributes.Dimension.Request.DataProvider.Application.Name)
        ' Presentations other than Key, KeyText, Text and TextKey, or a text type outside the four
        ' listed, add no PRESENTATION entry. For example Text with Long sends TEXT_LG.
        Select Case iPresentation
            Case BExPresentation.Key
                lParam.Add("PRESENTATION", "KEY")
            Case BExPresentation.KeyText
                Select Case iTextType
                    Case BExDimension.BExDimensionTextType.Default
                        lParam.Add("PRESENTATION", "KEY_TEXT")
                    Case BExDimension.BExDimensionTextType.Long
                        lParam.Add("PRESENTATION", "KEY_TEXT_LG")
                    Case BExDimension.BExDimensionTextType.Middle
                        lParam.Add("PRESENTATION", "KEY_TEXT_MD")
                    Case BExDimension.BExDimensionTextType.Short
                        lParam.Add("PRESENTATION", "KEY_TEXT_SH")
                End Select
            Case BExPresentation.Text
                Select Case iTextType
                    Case BExDimension.BExDimensionTextType.Default
                        lParam.Add("PRESENTATION", "TEXT")
                    Case BExDimension.BExDimensionTextType.Long
                        lParam.Add("PRESENTATION", "TEXT_LG")
                    Case BExDimension.BExDimensionTextType.Middle
                        lParam.Add("PRESENTATION", "TEXT_MD")
                    Case BExDimension.BExDimensionTextType.Short
                        lParam.Add("PRESENTATION", "TEXT_SH")
                End Select
            Case BExPresentation.TextKey
                Select Case iTextType
                    Case BExDimension.BExDimensionTextType.Default
                        lParam.Add("PRESENTATION", "TEXT_KEY")
                    Case BExDimension.BExDimensionTextType.Long
                        lParam.Add("PRESENTATION", "TEXT_KEY_LG")
                    Case BExDimension.BExDimensionTextType.Middle
                        lParam.Add("PRESENTATION", "TEXT_KEY_MD")
                    Case BExDimension.BExDimensionTextType.Short
                        lParam.Add("PRESENTATION", "TEXT_KEY_SH")
                End Select
        End Select
        ' Zero or a negative position sends no POSITION, leaving placement to the application, at
        ' the end of the axis per the parameter description.
        If iPosition > 0 Then
            lParam.Add("POSITION", iPosition.ToString)
        End If
        ' ACTIVE is always X, so changing the presentation also makes a hidden attribute visible.
        lParam.Add("ACTIVE", "X")
        Attributes.Dimension.Request.DataProvider.Application.Process(lParam)
    End Sub

    ''' <summary>
    ''' Technical name of the attribute
    ''' </summary>
    Public ReadOnly Property AttributeName() As String
        Get
            AttributeName = pATTRINM
        End Get
    End Property

    ''' <summary>
    ''' Returns the attributes container
    ''' </summary>
    Public ReadOnly Property Attributes() As BExAttributes
        Get
            Attributes = pAttributes
        End Get
    End Property

    ''' <summary>
    ''' Unique Id of this attribute element
    ''' </summary>
    Public ReadOnly Property ElementUniqueId() As String
        Get
            'Indicates the unique identifier of the attribute. This unique identifier is provided for each attribute by default. 
            'It is not possible to display non-InfoObject attributes.
            ElementUniqueId = pELTUID
        End Get
    End Property

    ''' <summary>
    ''' Position of the attribute on the axis
    ''' </summary>
    Public ReadOnly Property FlatPosition() As Int32
        Get
            ' Indicates the position of the attribute on the axis
            FlatPosition = pFLAT_POSIT
        End Get
    End Property

    ''' <summary>
    ''' The relative flat position in the cascading sort (initially positions equal positions)
    ''' </summary>
    Public ReadOnly Property FlatSortPosition() As Int32
        Get
            ' Indicates the relative flat position in the cascading sort (initially positions equal positions)
            FlatSortPosition = pFLAT_S_POSIT
        End Get
    End Property

    ''' <summary>
    ''' The sort type used for this attribute if flat sorting is present
    ''' </summary>
    Public ReadOnly Property FlatSortType() As BExSortType
        Get
            'Indicates the sort type of the string (initially blank)
            '    Possible values are:
            '    K - Sort by key (initial status)
            '    T - Sort by text
            '    W - Sort by value
            '    S - Sort by selection
            FlatSortType = pFLAT_S_TYP
        End Get
    End Property

    ''' <summary>
    ''' The position of the attribute on the dimension axis
    ''' </summary>
    Public ReadOnly Property Position() As Int32
        Get
            ' Indicates the position of the attribute on the axis
            Position = pPosit
        End Get
    End Property

    ''' <summary>
    ''' Indicates the field(s) used for displaying the attribute values.
    ''' </summary>
    Public ReadOnly Property Presentation() As BExPresentation
        Get
            Presentation = pIOBJPRSNT
        End Get
    End Property

    ''' <summary>
    ''' CreateFromDeSer only yields KeyText, Text, Key and TextKey; these numbers are the values
    ''' seen by COM callers, not the stored presentation codes.
    ''' </summary>
    Public Enum BExPresentation
        KeyText = 0
        Text = 1
        Key = 2
        TextKey = 3
        LongText = 4
        MediumText = 5
        NoDisplay = 6
        undefined = 7
        KeyAndText = KeyText
        TextAndKey = TextKey
    End Enum

    Public Enum BExSortDirection
        Ascending = 1
        Descending = 2
        Hierarchy = 3
        Unknown = 4
    End Enum

    ''' <summary>
    ''' CreateFromDeSer never yields Hierarchy or Slicer.
    ''' </summary>
    Public Enum BExSortType
        Key = 1
        Text = 2
        Value = 3
        Hierarchy = 4
        Selection = 5
        Slicer = 6
        Unknown = 7
    End Enum

    ''' <summary>
    ''' The sort direction set
    ''' </summary>
    Public ReadOnly Property FlatSortDirection() As BExSortDirection
        Get
            FlatSortDirection = pFLAT_S_DIR
        End Get
    End Property

    ''' <summary>
    ''' Returns the Text of the attribute
    ''' </summary>
    Public ReadOnly Property Text() As String
        Get
            ' Reads the stored record rather than pATTRITXT, so CreateFromDeSer must have run. An
            ' empty or missing text falls back to the technical name in quotes, e.g. ABC is
            ' returned with quote marks around it.
            If pAtr.ATTRITXT = "" Then
                Text = """" & pAtr.ATTRINM & """"
            Else
                Text = pATTRITXT
            End If
        End Get
    End Property

    ''' <summary>
    ''' Indicates the default text type for an attribute value
    ''' </summary>
    Public ReadOnly Property TextType() As BExDimension.BExDimensionTextType
        Get
            ' Pairs with Presentation: code D gives TextKey with Long, which matches TEXT_KEY_LG
            ' in SetPresentation. Unlisted codes give Default.
            Select Case pAtr.IOBJPRSNT
                Case "0"
                    TextType = BExDimension.BExDimensionTextType.Default
                Case "1"
                    TextType = BExDimension.BExDimensionTextType.Default
                    'Text (default)
                Case "2"
                    TextType = BExDimension.BExDimensionTextType.Default
                    'Key
                Case "3"
                    TextType = BExDimension.BExDimensionTextType.Default
                    'Text+Key
                Case "4"
                    TextType = BExDimension.BExDimensionTextType.Long
                    'Text long
                Case "5"
                    TextType = BExDimension.BExDimensionTextType.Middle
                    'Text (Middle)
                Case "B"
                    TextType = BExDimension.BExDimensionTextType.Short
                Case "C"
                    TextType = BExDimension.BExDimensionTextType.Middle
                    'Text+Key (Medium)
                Case "D"
                    TextType = BExDimension.BExDimensionTextType.Long
                    'Text+Key (long)
                Case "E"
                    TextType = BExDimension.BExDimensionTextType.Short
                Case "7"
                    TextType = BExDimension.BExDimensionTextType.Short
                Case Else
                    TextType = BExDimension.BExDimensionTextType.Default
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Hidden
    ''' </summary>
    Public ReadOnly Property Visible() As Boolean
        Get
            ' Shows the status of the hide marker from the client View (blank = visible, X = hidden)
            Visible = Not pHidden
        End Get
    End Property

End Class
