''' <summary>
''' Builds column names like SelDataTable without holding a table. Shared names use the same
''' patterns, e.g. TextLongColumnName for MAT is IOBJ_MAT_TXTLG in both. It adds
''' ExtNonConcatenatedColumnName and NodeInfoObjName.
''' </summary>
Public Class SelDataColumns
    ''' <summary>
    ''' Set only by the constructor and never changed, so every IOBJ_ name from one instance refers
    ''' to the same info object.
    ''' </summary>
    Private pInfoObjectName As String
    ''' <summary>
    ''' Friend limits creating instances to code in the same assembly.
    ''' </summary>
    Friend Sub New(ByVal iInfoObjectName As String)
        pInfoObjectName = iInfoObjectName
    End Sub

    Public ReadOnly Property GetObjName() As String
        Get
            Return pInfoObjectName
        End Get
    End Property
    ''' <summary>
    ''' Each _NC name is the matching name with a suffix added; for MAT this gives IOBJ_MAT_INT_NC
    ''' next to IOBJ_MAT_INT, so the two columns never collide.
    ''' </summary>
    Public ReadOnly Property IntNonConcatenatedColumnName() As String
        Get
            Return "IOBJ_" + pInfoObjectName + "_INT_NC"
        End Get
    End Property
    Public ReadOnly Property IntColumnName() As String
        Get
            Return "IOBJ_" + pInfoObjectName + "_INT"
        End Get
    End Property
    Public ReadOnly Property ExtColumnName() As String
        Get
            Return "IOBJ_" + pInfoObjectName + "_EXT"
        End Get
    End Property
    ''' <summary>
    ''' For MAT this returns IOBJ_MAT_EXT_NC, the non-concatenated partner of IOBJ_MAT_EXT.
    ''' </summary>
    Public ReadOnly Property ExtNonConcatenatedColumnName() As String
        Get
            Return "IOBJ_" + pInfoObjectName + "_EXT_NC"
        End Get
    End Property
    Public ReadOnly Property TextShortColumnName() As String
        Get
            Return "IOBJ_" + pInfoObjectName + "_TXTSH"
        End Get
    End Property
    Public ReadOnly Property TextMediumColumnName() As String
        Get
            Return "IOBJ_" + pInfoObjectName + "_TXTMD"
        End Get
    End Property
    Public ReadOnly Property TextLongColumnName() As String
        Get
            Return "IOBJ_" + pInfoObjectName + "_TXTLG"
        End Get
    End Property

    ''' <summary>
    ''' The attribute names use the ATTR_ prefix and the attribute name passed in, not
    ''' pInfoObjectName, so AttrIntColumnName("COLOR") gives ATTR_COLOR_INT for any info object.
    ''' </summary>
    Public ReadOnly Property AttrIntColumnName(ByVal iAttributeName As String) As String
        Get
            Return "ATTR_" + iAttributeName + "_INT"
        End Get
    End Property
    Public ReadOnly Property AttrIntNonConcatenatedColumnName(ByVal iAttributeName As String) As String
        Get
            Return "ATTR_" + iAttributeName + "_INT_NC"
        End Get
    End Property
    Public ReadOnly Property AttrExtColumnName(ByVal iAttributeName As String) As String
        Get
            Return "ATTR_" + iAttributeName + "_EXT"
        End Get
    End Property
    Public ReadOnly Property AttrTextShortColumnName(ByVal iAttributeName As String) As String
        Get
            Return "ATTR_" + iAttributeName + "_TXTSH"
        End Get
    End Property
    Public ReadOnly Property AttrTextMediumColumnName(ByVal iAttributeName As String) As String
        Get
            Return "ATTR_" + iAttributeName + "_TXTMD"
        End Get
    End Property
    ''' <summary>
    ''' As with the other ATTR_ names, two attributes with the same name on different info objects
    ''' map to the same column.
    ''' </summary>
    Public ReadOnly Property AttrTextLongColumnName(ByVal iAttributeName As String) As String
        Get
            Return "ATTR_" + iAttributeName + "_TXTLG"
        End Get
    End Property

    ''' <summary>
    ''' A fixed name, the same for every info object.
    ''' </summary>
    Public ReadOnly Property NodeInfoObjName() As String
        Get
            ' This name has neither the IOBJ_ prefix nor the info object name.
            Return "NodeIObjName"
        End Get
    End Property


End Class
