Option Strict On

''' <summary>
''' Selected value
''' </summary>
Public Partial Class SelSelectedValue
    Inherits SelCollectionEntryBase
    Implements ISelFullSelectedValue

    ''' <summary>
    ''' Creates an empty selected value. All texts, values and flags stay at their defaults
    ''' until set.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The key comes entirely from SELConvert.ToSelectedValueKey, so that function decides
    ''' which selected values count as duplicates.
    ''' </summary>
    Protected Overrides ReadOnly Property _Key() As String
        Get
            Return SELConvert.ToSelectedValueKey(Me)
        End Get
    End Property

    ''' <summary>
    ''' Write-only inside the assembly. The stored object is read back only through the private
    ''' ISelFullSelectedValue.Tag implementation below.
    ''' </summary>
    Friend WriteOnly Property Tag() As Object
        Set(ByVal Value As Object)
            pTag = Value
        End Set
    End Property
    Friend Property InfoObjectName() As String Implements ISelFullSelectedValue.InfoObjectName
        Get
            Return pParentName
        End Get
        Set(ByVal iFilterObjectName As String)
            pParentName = iFilterObjectName
        End Set
    End Property
    ''' <summary>
    ''' The external, text and internal forms of each bound are separate fields. Setting one
    ''' leaves the others as they were.
    ''' </summary>
    Friend Property ValueHighExt() As String Implements ISelFullSelectedValue.ValueHighExt
        Get
            Return pValueHighExt
        End Get
        Set(ByVal iValue As String)
            pValueHighExt = iValue
        End Set
    End Property
    Friend Property ValueLowExt() As String Implements ISelFullSelectedValue.ValueLowExt
        Get
            Return pValueLowExt
        End Get
        Set(ByVal iFilterValueLowExt As String)
            pValueLowExt = iFilterValueLowExt
        End Set
    End Property
    ''' <summary>
    ''' Operator and sign are kept here as plain strings, unlike the enum-typed
    ''' SelSelectionCondition. No conversion or validation happens on set.
    ''' </summary>
    Friend Property ValueOperator() As String Implements ISelFullSelectedValue.ValueOperator
        Get
            Return pOperator
        End Get
        Set(ByVal iFilterValueOperator As String)
            pOperator = iFilterValueOperator
        End Set
    End Property
    Friend Property ValueSign() As String Implements ISelFullSelectedValue.ValueSign
        Get
            Return pSign
        End Get
        Set(ByVal iValue As String)
            pSign = iValue
        End Set
    End Property

    ''' <summary>
    ''' Texts are stored next to the values and are never derived from them here.
    ''' </summary>
    Friend Property ValueLowText() As String Implements ISelFullSelectedValue.ValueLowText
        Get
            Return pValueLowText
        End Get
        Set(ByVal iValue As String)
            pValueLowText = iValue
        End Set
    End Property
    Friend Property ValueHighText() As String Implements ISelFullSelectedValue.ValueHighText
        Get
            Return pValueHighText
        End Get
        Set(ByVal iValue As String)
            pValueHighText = iValue
        End Set
    End Property

    Friend Property ValueHighInt() As String Implements ISelFullSelectedValue.ValueHighInt
        Get
            Return pValueLowInt
        End Get
        Set(ByVal iValue As String)
            pValueLowInt = iValue
        End Set
    End Property
    Friend Property ValueLowInt() As String Implements ISelFullSelectedValue.ValueLowInt
        Get
            Return pValueHighInt
        End Get
        Set(ByVal iValue As String)
            pValueHighInt = iValue
        End Set
    End Property

    ''' <summary>
    ''' Kennzeichnung Wert bei hierarchiender Anzeige, siehe Hilfe zur Tabelle: RSDRILEVELF
    ''' </summary>
    ''' <remarks>
    ''' <para>
    ''' SFlag_HierDateTo	Für Time-dependent-Hierarchien, geht der Wert in Richtung DateTo
    ''' SFlag_HierName	Geht der Wert in Richtung Hierarchiename?
    ''' SFlag_HierVersion	Geht der Wert in Richtung Hierarchieversion?
    ''' SFlag_Low	Für Intervalle, beschreibt der Wert den LowValue
    ''' SFlag_High	Für Intervalle, beschreibt der Wert den HighValue
    ''' </para>
    ''' </remarks>
    Public Property HierDateToFlag() As SELTLowHighFlag Implements ISelFullSelectedValue.HierDateToFlag
        Get
            Return pHierDateToFlag
        End Get

        Set(ByVal iValue As SELTLowHighFlag)
            pHierDateToFlag = iValue
        End Set
    End Property

    ''' <summary>
    ''' Kennzeichnung Wert bei hierarchiender Anzeige, siehe Hilfe zur Tabelle: RSDRILEVELF
    ''' </summary>
    ''' <remarks>
    ''' <para>
    ''' SFlag_HierDateTo	Für Time-dependent-Hierarchien, geht der Wert in Richtung DateTo
    ''' SFlag_HierName	Geht der Wert in Richtung Hierarchiename?
    ''' SFlag_HierVersion	Geht der Wert in Richtung Hierarchieversion?
    ''' SFlag_Low	Für Intervalle, beschreibt der Wert den LowValue
    ''' SFlag_High	Für Intervalle, beschreibt der Wert den HighValue
    ''' </para>
    ''' </remarks>
    Public Property HierNameFlag() As SELTLowHighFlag Implements ISelFullSelectedValue.HierNameFlag
        Get
            Return pHierNameFlag
        End Get
        Set(ByVal iValue As SELTLowHighFlag)
            pHierNameFlag = iValue
        End Set
    End Property

    ''' <summary>
    ''' Kennzeichnung Wert bei hierarchiender Anzeige, siehe Hilfe zur Tabelle: RSDRILEVELF
    ''' </summary>
    ''' <remarks>
    ''' <para>
    ''' SFlag_HierDateTo	Für Time-dependent-Hierarchien, geht der Wert in Richtung DateTo
    ''' SFlag_HierName	Geht der Wert in Richtung Hierarchiename?
    ''' SFlag_HierVersion	Geht der Wert in Richtung Hierarchieversion?
    ''' SFlag_Low	Für Intervalle, beschreibt der Wert den LowValue
    ''' SFlag_High	Für Intervalle, beschreibt der Wert den HighValue
    ''' </para>
    ''' </remarks>
    Public Property HierVersionFlag() As SELTLowHighFlag Implements ISelFullSelectedValue.HierVersionFlag
        Get
            Return pHierVersionFlag
        End Get
        Set(ByVal iValue As SELTLowHighFlag)
            pHierVersionFlag = iValue
        End Set
    End Property

    ''' <summary>
    ''' Kennzeichnung Wert bei hierarchiender Anzeige, siehe Hilfe zur Tabelle: RSDRILEVELF
    ''' </summary>
    ''' <remarks>
    ''' <para>
    ''' SFlag_HierDateTo	Für Time-dependent-Hierarchien, geht der Wert in Richtung DateTo
    ''' SFlag_HierName	Geht der Wert in Richtung Hierarchiename?
    ''' SFlag_HierVersion	Geht der Wert in Richtung Hierarchieversion?
    ''' SFlag_Low	Für Intervalle, beschreibt der Wert den LowValue
    ''' SFlag_High	Für Intervalle, beschreibt der Wert den HighValue
    ''' </para>
    ''' </remarks>
    Public Property HighFlag() As SELTLowHighFlag Implements ISelFullSelectedValue.HighFlag
        Get
            Return pHighFlag
        End Get

        Set(ByVal iValue As SELTLowHighFlag)
            pHighFlag = iValue
        End Set
    End Property

    ''' <summary>
    ''' Kennzeichnung Wert bei hierarchiender Anzeige, siehe Hilfe zur Tabelle: RSDRILEVELF
    ''' </summary>
    ''' <remarks>
    ''' <para>
    ''' SFlag_HierDateTo	Für Time-dependent-Hierarchien, geht der Wert in Richtung DateTo
    ''' SFlag_HierName	Geht der Wert in Richtung Hierarchiename?
    ''' SFlag_HierVersion	Geht der Wert in Richtung Hierarchieversion?
    ''' SFlag_Low	Für Intervalle, beschreibt der Wert den LowValue
    ''' SFlag_High	Für Intervalle, beschreibt der Wert den HighValue
    ''' </para>
    ''' </remarks>
    Public Property LowFlag() As SELTLowHighFlag Implements ISelFullSelectedValue.LowFlag
        Get
            Return pLowFlag
        End Get

        Set(ByVal iValue As SELTLowHighFlag)
            pLowFlag = iValue
        End Set
    End Property

    ''' <summary>
    ''' HierText is independent of HierName and the other hierarchy fields. Setting one does not
    ''' fill the other.
    ''' </summary>
    Public Property HierText() As String Implements ISelFullSelectedValue.HierText
        Get
            Return pHierText
        End Get
        Set(ByVal Value As String)
            pHierText = Value
        End Set
    End Property

    ''' <summary>
    ''' ShiftHigh and ShiftLow are stored as given, with no parsing or range check on set.
    ''' </summary>
    Public Property ShiftHigh() As String Implements ISelFullSelectedValue.ShiftHigh
        Get
            Return pShiftHigh
        End Get

        Set(ByVal Value As String)
            pShiftHigh = Value
        End Set
    End Property

    Public Property ShiftLow() As String Implements ISelFullSelectedValue.ShiftLow
        Get
            Return pShiftLow
        End Get

        Set(ByVal Value As String)
            pShiftLow = Value
        End Set
    End Property

    ''' <summary>
    ''' HierDateTo, HierName and HierVersion are independent strings. The matching flag
    ''' properties above are separate and are not updated when these change.
    ''' </summary>
    Public Property HierNameExt As String Implements ISelFullSelectedValue.HierNameExt
    Public Property HierVersionExt As String Implements ISelFullSelectedValue.HierVersionExt
    Public Property HierVersionText As String Implements ISelFullSelectedValue.HierVersionText
    Public Property HierDateToExt As String Implements ISelFullSelectedValue.HierDateToExt
    Public Property HierDateToText As String Implements ISelFullSelectedValue.HierDateToText

    Public Property HierDateTo() As String Implements ISelFullSelectedValue.HierDateTo
        Get
            Return pDateTo
        End Get
        Set(ByVal iValue As String)
            pDateTo = iValue
        End Set
    End Property

    Public Property HierName() As String Implements ISelFullSelectedValue.HierName
        Get
            Return pHierName
        End Get
        Set(ByVal iValue As String)
            pHierName = iValue
        End Set
    End Property

    Public Property HierVersion() As String Implements ISelFullSelectedValue.HierVersion
        Get
            Return pHierVersion
        End Get
        Set(ByVal iValue As String)
            pHierVersion = iValue
        End Set
    End Property

    Public Property NodeIObjName() As String Implements ISelFullSelectedValue.NodeIObjName
        Get
            Return pNodeIObjName
        End Get
        Set(ByVal iValue As String)
            pNodeIObjName = iValue
        End Set
    End Property

    ''' <summary>
    ''' Explicit interface implementation under a private name. Together with the Friend
    ''' write-only Tag, it gives interface callers read access and assembly code write access.
    ''' </summary>
    Private ReadOnly Property ObjSelValueEx_Tag() As Object Implements ISelFullSelectedValue.Tag
        Get
            Return pTag
        End Get
    End Property

    ''' <summary>
    ''' Kennzeichnung Wert bei hierarchiender Anzeige, siehe Hilfe zur Tabelle: RSDRILEVELF
    ''' </summary>
    ''' <remarks>
    ''' <para>
    ''' SFlag_HierDateTo	Für Time-dependent-Hierarchien, geht der Wert in Richtung DateTo
    ''' SFlag_HierName	Geht der Wert in Richtung Hierarchiename?
    ''' SFlag_HierVersion	Geht der Wert in Richtung Hierarchieversion?
    ''' SFlag_Low	Für Intervalle, beschreibt der Wert den LowValue
    ''' SFlag_High	Für Intervalle, beschreibt der Wert den HighValue
    ''' </para>
    ''' </remarks>
    Public Property TempHierFlag() As SELTLowHighFlag Implements ISelFullSelectedValue.TempHierFlag
        Get
            Return pTempHierFlag
        End Get

        Set(ByVal iValue As SELTLowHighFlag)
            pTempHierFlag = iValue
        End Set
    End Property

    ''' <summary>
    ''' TempHierValue and TempHierFlag are set and read independently. Nothing here keeps them
    ''' consistent.
    ''' </summary>
    Public Property TempHierValue() As String Implements ISelFullSelectedValue.TempHierValue
        Get
            Return pTempHierValue
        End Get
        Set(ByVal iValue As String)
            pTempHierValue = iValue
        End Set
    End Property

    ''' <returns>interner low Wert des Selected value ohne dabei zu prüfen ob die non concatenated mode berücksichtigt wurde</returns>
    Public Property ValueLowIntNC() As String Implements ISelFullSelectedValue.ValueLowIntNC
        Get
            ' The NC fields are separate from the concatenated internal and external fields.
            ' Setting one set never changes the other.
            Return pValueLowIntNC
        End Get

        Set(ByVal iValue As String)
            pValueLowIntNC = iValue
        End Set
    End Property

    ''' <returns>interner high Wert des Selected value ohne dabei zu prüfen ob die non concatenated mode berücksichtigt wurde</returns>
    Public Property ValueHighIntNC() As String Implements ISelFullSelectedValue.ValueHighIntNC
        Get
            Return pValueHighIntNC
        End Get

        Set(ByVal iValue As String)
            pValueHighIntNC = iValue
        End Set
    End Property

    ''' <returns>externer low Wert des Selected value ohne dabei zu prüfen ob die non concatenated mode berücksichtigt wurde</returns>
    Public Property ValueLowExtNC() As String Implements ISelFullSelectedValue.ValueLowExtNC
        Get
            Return pValueLowExtNC
        End Get

        Set(ByVal iValue As String)
            pValueLowExtNC = iValue
        End Set
    End Property

    ''' <returns>externer high Wert des Selected value ohne dabei zu prüfen ob die non concatenated mode berücksichtigt wurde</returns>
    Public Property ValueHighExtNC() As String Implements ISelFullSelectedValue.ValueHighExtNC
        Get
            Return pValueHighExtNC
        End Get

        Set(ByVal iValue As String)
            pValueHighExtNC = iValue
        End Set
    End Property

    ''' <summary>
    ''' A plain flag. Toggling it does not convert or clear the stored NC or concatenated
    ''' values; callers choose which set to read.
    ''' </summary>
    Public Property IsNonConcatenatedMode() As Boolean Implements ISelFullSelectedValue.IsNonConcatenatedMode
        Get
            Return pNonConcatenatedMode
        End Get

        Set(ByVal iValue As Boolean)
            pNonConcatenatedMode = iValue
        End Set
    End Property

End Class
