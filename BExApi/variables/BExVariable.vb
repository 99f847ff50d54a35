' Base for every variable: it keeps the deserialized definition and a BExValues list, and turns
' the definition's short codes into enums. CreateInternal is the entry point. It runs the subclass
' Create, which stores pVarDef, and then passes Me to the value factory. The factory reads Handle,
' Name, VarType and ParameterSelection back from that definition, so CreateInternal must run
' before any property here is used.
Option Strict On

Namespace variables
    Public MustInherit Class BExVariable
        ''' <summary>
        ''' Set by each subclass Create; every read-only property below reads from it.
        ''' </summary>
        Protected pVarDef As BExDeSer_VariableDefinition
        ''' <summary>
        ''' Created in the constructor so that it exists before CreateInternal calls the factory.
        ''' </summary>
        Protected pVarValue As BExValues
        ''' <summary>
        ''' Has an empty body in the hierarchy, hierarchy node and text variables.
        ''' </summary>
        Friend MustOverride Sub FillParameter()
        Protected MustOverride Sub Create(ByVal iVarDefn As BExDeSer_VariableDefinition, ByVal iVarValues() As BExDeSer_VariableValues)
        ''' <summary>
        ''' Order matters here: the factory calls back Handle, Name, VarType and ParameterSelection,
        ''' which all need pVarDef, so Create must run first.
        ''' </summary>
        Friend Sub CreateInternal(ByVal iVarDefn As BExDeSer_VariableDefinition, ByVal iVarValues() As BExDeSer_VariableValues)
            Create(iVarDefn, iVarValues)
            pVarValue.VariableValueFactory(Me, iVarValues)
        End Sub
        ''' <summary>
        ''' Has no body and stores nothing; values are stored through VariableValues.SetValue.
        ''' </summary>
        Public Sub SetValue(ByVal iValue As BExValues.VariableValue)

        End Sub
        Public Sub New()
            pVarValue = New BExValues
        End Sub
        ''' <summary>
        ''' Not mapped from the definition here, because DataTyp returns the raw code string.
        ''' </summary>
        Public Enum DataType
            PostingPeriodYYYYMM = 0
            CharacterString = 1  'Character String (Length could be any number)
            Client = 2
            CurrencyKey = 3
            CurrencyField = 4
            DateField = 5
            AmountField = 6
            FloatingPoint = 7
            OneByteInteger = 8
            TwoByteInteger = 9
            FourByteInteger = 10
            LanguageKey = 11
            LongCharString = 12
            CharStringWithNum = 13
            Precision = 14
            QuantityField = 15
            Raw = 16
            ByteString = 17
            ShortCharString = 18
            CharStringVarLength = 19
            TimeField = 20
            Unit = 21
        End Enum
        ''' <summary>
        ''' The members after Hiearchy are aliases that share numbers; for example, INT equals
        ''' Formula (3). Only ITEM_VARIABLE and DPL_VARIABLE add new numbers, and VarType never
        ''' returns either of them.
        ''' </summary>
        Public Enum VariableType
            CharacteristicValue = 0
            HierarchyNode = 1
            Text = 2
            Formula = 3
            Hiearchy = 4
            SINGLE_VARIABLE = CharacteristicValue
            CHAR_NAME = CharacteristicValue
            HIER_VARIABLE = HierarchyNode
            HIERARCHY_NAME = HierarchyNode
            TEXT_VARIABLE = Text
            VTY_STRING = Text
            INT = Formula
            HIER_FIXED_VARIABLE = Hiearchy
            ITEM_VARIABLE = 5
            DPL_VARIABLE = 6
        End Enum
        Public Enum VariablePersonalization
            'The variable is not personalized
            NotPersonalized = 0
            'The variable is not in the variable screen created for a query
            Query = 1
            'The variable is created via the variable tab of the InfoObject 
            Variable = 2
            'The variable is not in the variable screen of a precreated template
            Template = 3
            PERSONALIZE_NO_REQUEST = NotPersonalized
        End Enum
        ''' <summary>
        ''' The aliases share the numbers of MandatoryEntry and MandatoryInitialNotAllowed.
        ''' </summary>
        Public Enum VariableEntryType
            MandatoryEntry = 0
            OptionalEntry = 1
            MandatoryInitialNotAllowed = 2
            EMPTY_IS_SPECIAL_DEFAULT = MandatoryEntry
            NOT_EMPTY_OR_DEFAULT = MandatoryInitialNotAllowed
        End Enum
        Public Enum VariableProcessingType
            UserEntry = 0
            ReplacementPath = 1
            CustomerExit = 2
            SAPExit = 3
            Authorization = 4
        End Enum
        ''' <summary>
        ''' Six alias names share the numbers of SingleValue, SelectOption and MultipleValue.
        ''' ParameterSelection can return ValueSet or PreQuery, but BExValues builds no values for
        ''' them on characteristic or hierarchy-node variables.
        ''' </summary>
        Public Enum VariableParameterSelection
            SingleValue = 0
            SelectOption = 1
            Interval = 2
            MultipleValue = 3
            ValueSet = 4
            PreQuery = 5
            SINGLE_VALUE = SingleValue
            FOR_DEFAULT = SingleValue
            FOR_SELECTION_OF_RANGES = SelectOption
            FOR_MULTIPLE_VALUES_AND_INTERVALS = MultipleValue
            FOR_HIERARCHY_SINGLE_VALUES = MultipleValue
            MULTIPLE_HIER_NODE = MultipleValue
        End Enum
        Public ReadOnly Property Handle() As String
            Get
                Return pVarDef.VAR_ID.HANDLE
            End Get
        End Property
        Public ReadOnly Property QueryTitle() As String
            Get
                Return pVarDef.QTITLE
            End Get
        End Property
        ''' <summary>
        ''' Codes are the strings "1" to "5", one above the enum numbers; for example, "3" gives
        ''' Text (2). Any other code goes to RaiseXMessage, and the property returns
        ''' CharacteristicValue (0) if that call returns.
        ''' </summary>
        Public ReadOnly Property VarType() As VariableType
            Get
                Select Case pVarDef.VARTYP
                    Case "1"
                        Return VariableType.CharacteristicValue
                    Case "2"
                        Return VariableType.HierarchyNode
                    Case "3"
                        Return VariableType.Text
                    Case "4"
                        Return VariableType.Formula
                    Case "5"
                        Return VariableType.Hiearchy
                    Case Else
                        RaiseXMessage(New Exception("InvalidVariableType"))
                End Select
            End Get
        End Property
        ''' <summary>
        ''' An unknown code leaves lParaSelect at its default, SingleValue, after RaiseXMessage.
        ''' </summary>
        Public ReadOnly Property ParameterSelection() As VariableParameterSelection
            Get
                Dim lParaSelect As VariableParameterSelection
                Select Case pVarDef.VPARSEL
                    Case "P"
                        lParaSelect = VariableParameterSelection.SingleValue
                    Case "S"
                        lParaSelect = VariableParameterSelection.SelectOption
                    Case "I"
                        lParaSelect = VariableParameterSelection.Interval
                    Case "M"
                        lParaSelect = VariableParameterSelection.MultipleValue
                    Case "T"
                        lParaSelect = VariableParameterSelection.ValueSet
                    Case "Q"
                        lParaSelect = VariableParameterSelection.PreQuery
                    Case Else
                        RaiseXMessage(New System.Exception("Invalid ParameterSelection"))
                End Select
                Return lParaSelect
            End Get
        End Property
        ''' <summary>
        ''' The codes don't follow the enum numbers: "1" gives MandatoryEntry (0) and "0" gives
        ''' OptionalEntry (1). An unknown code returns MandatoryEntry if RaiseXMessage returns.
        ''' </summary>
        Public ReadOnly Property EntryType() As VariableEntryType
            Get
                Select Case pVarDef.ENTRYTP
                    Case "1"
                        Return VariableEntryType.MandatoryEntry
                    Case "0"
                        Return VariableEntryType.OptionalEntry
                    Case "2"
                        Return VariableEntryType.MandatoryInitialNotAllowed
                    Case Else
                        RaiseXMessage(New System.Exception("InvalidVariableEntryType"))
                End Select
            End Get
        End Property
        Public ReadOnly Property Name() As String
            Get
                Return pVarDef.VNAM
            End Get
        End Property
        Public ReadOnly Property Text() As String
            Get

                Return pVarDef.VTXT
            End Get
        End Property
        Public ReadOnly Property HelpAvailable() As String
            Get
                Return pVarDef.HELP_AVAIL
            End Get
        End Property
        Public ReadOnly Property ObjectName() As String
            Get
                Return pVarDef.IOBJNM
            End Get
        End Property
        Public ReadOnly Property ObjectText() As String
            Get
                Return pVarDef.IOBJTXT
            End Get
        End Property
        Public ReadOnly Property OutputLength() As String
            Get
                Return pVarDef.OUTPUTLEN
            End Get
        End Property
        Public ReadOnly Property DataTyp() As String
            Get
                Return pVarDef.DATATP
            End Get
        End Property
        ''' <summary>
        ''' An empty or Nothing code means not personalized. Any code other than V, T or Q goes to
        ''' RaiseXMessage and yields NotPersonalized (0) if that call returns.
        ''' </summary>
        Public ReadOnly Property Personalized() As VariablePersonalization
            Get
                Select Case pVarDef.PERSONALIZED
                    Case "V"
                        Return VariablePersonalization.Variable
                    Case "T"
                        Return VariablePersonalization.Template
                    Case "Q"
                        Return VariablePersonalization.Query
                    Case ""
                        Return VariablePersonalization.NotPersonalized
                    Case Else
                        RaiseXMessage(New System.Exception("Invalid personalized type in BexVariable.Personalized"))
                End Select
            End Get
        End Property
        Public ReadOnly Property DynamicallyChange() As String
            Get
                Return pVarDef.DYNCHANGE
            End Get
        End Property
        Public Enum VariableDisplay
            Blank = 0
            ExternalKey = 1
            InternalKey = 2
            ShortText = 3
            MediumText = 4
            LongText = 5
            Attribute = 6
        End Enum
        ''' <summary>
        ''' Blank matches only a single space. An empty string goes to RaiseXMessage, and Blank (0)
        ''' is also what comes back if that call returns.
        ''' </summary>
        Public ReadOnly Property SingleFigureDisplay() As VariableDisplay
            Get
                Select Case pVarDef.PRSNT1
                    Case " "
                        Return VariableDisplay.Blank
                    Case "E"
                        Return VariableDisplay.ExternalKey
                    Case "I"
                        Return VariableDisplay.InternalKey
                    Case "S"
                        Return VariableDisplay.ShortText
                    Case "M"
                        Return VariableDisplay.MediumText
                    Case "L"
                        Return VariableDisplay.LongText
                    Case "A"
                        Return VariableDisplay.Attribute
                    Case Else
                        RaiseXMessage(New System.Exception("Invalid SingleFigureDisplay"))
                End Select
            End Get
        End Property
        ''' <summary>
        ''' The same BExValues object for the variable's whole life; each CreateInternal call
        ''' rebuilds its list.
        ''' </summary>
        Public ReadOnly Property VariableValues() As BExValues
            Get
                Return pVarValue
            End Get
        End Property
    End Class

End Namespace
