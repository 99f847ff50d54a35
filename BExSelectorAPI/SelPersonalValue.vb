' Holds one personal favorite selection as plain get/set properties over backing fields declared
' in another part of this partial class, and exposes them through ISelPersonalValue. Only
' FlatValue links properties: its setter also fills DisplayText and TechName from the assigned
' value. Every other setter stores its value and nothing more, with no validation or syncing
' between related fields. The collection key and ToString both come from
' SELConvert.ToPersonalValueKey, which runs again on every read, so the two return the same string
' for the same state.
Option Strict On

''' <summary>
''' [Personal Favorites Interface]
''' </summary>
Public Partial Class SelPersonalValue
    Inherits SelCollectionEntryBase
    Implements ISelPersonalValue

    ''' <summary>
    ''' The key is not cached: each read calls SELConvert.ToPersonalValueKey on the current object.
    ''' If that conversion reads properties that change after the entry was keyed into a collection,
    ''' the key reported later can differ from the one it was stored under.
    ''' </summary>
    Protected Overrides ReadOnly Property _Key() As String
        Get
            Return SELConvert.ToPersonalValueKey(Me)
        End Get
    End Property
    ''' <summary>
    ''' Friend, so instances are created only inside this assembly. Children is assigned here so it
    ''' refers to a SelPersonalValues object from construction on instead of Nothing; the Children
    ''' setter can replace it later.
    ''' </summary>
    Friend Sub New()
        pChildren = New SelPersonalValues("dummy")

    End Sub


#Region "MEMBERS"

    ' ISelPersonalValue members
    Public Property HighValue() As String Implements ISelPersonalValue.HighValue
        Get
            Return pHighValue
        End Get
        Set(ByVal iValue As String)
            pHighValue = iValue
        End Set
    End Property
    ''' <summary>
    ''' Low and high bounds are stored independently. Nothing checks that LowValue sorts before
    ''' HighValue, or that both are set for the chosen Operator.
    ''' </summary>
    Public Property LowValue() As String Implements ISelPersonalValue.LowValue
        Get
            Return pLowValue
        End Get
        Set(ByVal iValue As String)
            pLowValue = iValue
        End Set
    End Property
    ''' <summary>
    ''' The NC variants have their own backing fields, as do the external values further down.
    ''' Setting HighValue does not update HighValueNC, HighExternalValue or HighExternalValueNC, or
    ''' the reverse, so callers that need several forms must set each one.
    ''' </summary>
    Public Property HighValueNC() As String Implements ISelPersonalValue.HighValueNC
        Get
            Return pHighValueNC
        End Get
        Set(ByVal iValue As String)
            pHighValueNC = iValue
        End Set
    End Property
    Public Property LowValueNC() As String Implements ISelPersonalValue.LowValueNC
        Get
            Return pLowValueNC
        End Get
        Set(ByVal iValue As String)
            pLowValueNC = iValue
        End Set
    End Property
    Public Property ObjName() As String Implements ISelPersonalValue.ObjName
        Get
            Return pObjName
        End Get
        Set(ByVal iObjName As String)
            pObjName = iObjName
        End Set
    End Property
    Public Property [Operator]() As SELTOperatorType Implements ISelPersonalValue.Operator
        Get
            Return pOperator
        End Get
        Set(ByVal iValue As SELTOperatorType)
            pOperator = iValue
        End Set
    End Property
    Public Property Sign() As SELTSignType Implements ISelPersonalValue.Sign
        Get
            Return pSign
        End Get
        Set(ByVal iValue As SELTSignType)
            pSign = iValue
        End Set
    End Property
    Public Property PresentationFormat() As SELTPresFormat Implements ISelPersonalValue.PresentationFormat
        Get
            Return pFormat
        End Get
        Set(ByVal iValue As SELTPresFormat)
            pFormat = iValue
        End Set
    End Property
    ''' <summary>
    ''' UID is a plain stored string. Key does not read pUID directly; it is derived through
    ''' SELConvert.ToPersonalValueKey.
    ''' </summary>
    Public Property UID() As String Implements ISelPersonalValue.UID
        Get
            Return pUID
        End Get
        Set(ByVal iValue As String)
            pUID = iValue
        End Set
    End Property

    ''' <remarks>
    ''' Uid key for collections
    ''' </remarks>
    Public ReadOnly Property Key() As String Implements ISelPersonalValue.Key
        Get
            ' Forwards to the _Key override, the same value the base class's overridable _Key
            ' returns, so the public key and the base class's key come from one computation.
            Return _Key
        End Get
    End Property


    Public Property HierarchyName() As String Implements ISelPersonalValue.HierarchyName
        Get
            Return pHierName
        End Get
        Set(ByVal iValue As String)
            pHierName = iValue
        End Set
    End Property


    Public Property NodeIObjName() As String Implements ISelPersonalValue.NodeIObjName
        Get
            Return pNodeIObjName
        End Get
        Set(ByVal iValue As String)
            pNodeIObjName = iValue
        End Set
    End Property

    Public Property DisplayText() As String Implements ISelPersonalValue.DisplayText
        Get
            Return pDisplayText
        End Get
        Set(ByVal iValue As String)
            pDisplayText = iValue
        End Set
    End Property

    Public Property TechName() As String Implements ISelPersonalValue.TechName
        Get
            Return pTechName
        End Get
        Set(ByVal iValue As String)
            pTechName = iValue
        End Set
    End Property

    ''' <summary>
    ''' HighFlag and LowFlag are not derived from the value fields; they change only through these
    ''' setters.
    ''' </summary>
    Public Property HighFlag() As SELTPersValFlag Implements ISelPersonalValue.HighFlag
        Get
            Return pHighFlag
        End Get
        Set(ByVal iValue As SELTPersValFlag)
            pHighFlag = iValue
        End Set
    End Property

    Public Property LowFlag() As SELTPersValFlag Implements ISelPersonalValue.LowFlag
        Get
            Return pLowFlag
        End Get
        Set(ByVal iValue As SELTPersValFlag)
            pLowFlag = iValue
        End Set
    End Property

    Public Property ValueSetId() As String Implements ISelPersonalValue.ValueSetId
        Get
            Return pValueSetId
        End Get

        Set(ByVal iValue As String)
            pValueSetId = iValue
        End Set
    End Property
    Public Property ValueSetText() As String Implements ISelPersonalValue.ValueSetText
        Get
            Return pValueSetText
        End Get

        Set(ByVal iValue As String)
            pValueSetText = iValue
        End Set
    End Property

    ''' <summary>
    ''' Friend, so code outside the assembly can reach Children only through the ISelPersonalValue
    ''' member it implements.
    ''' </summary>
    Friend Property Children() As ISelPersonalValues Implements ISelPersonalValue.Children
        Get
            Return pChildren
        End Get
        Set(ByVal iValue As ISelPersonalValues)
            pChildren = iValue
        End Set
    End Property

    Public Property HighExternalValue() As String Implements ISelPersonalValue.HighExternalValue
        Get
            Return pHighExternalValue
        End Get
        Set(ByVal iValue As String)
            pHighExternalValue = iValue
        End Set
    End Property

    Public Property LowExternalValue() As String Implements ISelPersonalValue.LowExternalValue
        Get
            Return pLowExternalValue
        End Get
        Set(ByVal iValue As String)
            pLowExternalValue = iValue
        End Set
    End Property

    Public Property HighExternalValueNC() As String Implements ISelPersonalValue.HighExternalValueNC
        Get
            Return pHighExternalValueNC
        End Get
        Set(ByVal iValue As String)
            pHighExternalValueNC = iValue
        End Set
    End Property

    Public Property LowExternalValueNC() As String Implements ISelPersonalValue.LowExternalValueNC
        Get
            Return pLowExternalValueNC
        End Get
        Set(ByVal iValue As String)
            pLowExternalValueNC = iValue
        End Set
    End Property

    Public Property HighText() As String Implements ISelPersonalValue.HighText
        Get
            Return pHighText
        End Get
        Set(ByVal iValue As String)
            pHighText = iValue
        End Set
    End Property

    Public Property LowText() As String Implements ISelPersonalValue.LowText
        Get
            Return pLowText
        End Get
        Set(ByVal iValue As String)
            pLowText = iValue
        End Set
    End Property

    ''' <summary>
    ''' Not part of ISelPersonalValue, so it is reachable only through the class type.
    ''' </summary>
    Public Property FlatValue() As ISelSelectionValue
        Get
            Return pFlatValue
        End Get

        Set(ByVal value As ISelSelectionValue)
            ' pFlatValue is stored before the texts are copied. Assigning Nothing therefore stores
            ' Nothing and then throws a NullReferenceException at value.DisplayText, leaving
            ' DisplayText and TechName unchanged.
            pFlatValue = value
            ' DisplayText and TechName are read once, at assignment. Later changes on the flat
            ' value are not mirrored here. Setting DisplayText or TechName afterwards overrides
            ' the copied text while FlatValue still refers to the same object.
            DisplayText = value.DisplayText
            TechName = value.TechName
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Override To string
    ''' </summary>
    Public Overrides Function ToString() As String
        ' Makes the same call as _Key, so ToString and Key return equal strings for the same
        ' state, and any list or debug output that shows ToString shows the key.
        Return SELConvert.ToPersonalValueKey(Me)
    End Function


End Class
