' Wraps a DataTable together with an info object name and derives from that name the column names
' the selector works with. Object columns are named IOBJ_<name>_<suffix> and attribute columns
' ATTR_<attribute>_<suffix>. The suffixes are INT, INT_NC, EXT, TXTSH, TXTMD and TXTLG.
' SelDataView is a plain DataView that only this assembly can construct.
Imports System.Data

Public Class SelDataView
    Inherits System.Data.DataView

    Friend Sub New(ByVal iDataTable As DataTable)
        MyBase.New(iDataTable)
    End Sub
End Class

Public Class SelDataTable
    Private pDataTable As DataTable
    Private pInfoObjectName As String
    Friend Sub New(ByVal iDataTable As DataTable, ByVal iInfoObjectName As String)
        ' The table is held by reference, so renaming columns through this wrapper changes the
        ' table inside the SelDataSet it came from.
        pDataTable = iDataTable
        pInfoObjectName = iInfoObjectName
    End Sub

    Public ReadOnly Property GetObjName() As String
        Get
            Return pInfoObjectName
        End Get
    End Property
    Public ReadOnly Property IntNonConcatenatedColumnName() As String
        Get
            ' For example, info object MAT gives IOBJ_MAT_INT_NC.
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
    ''' Attribute columns use the attribute name alone, without the info object name: attribute
    ''' COLOR gives ATTR_COLOR_INT.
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
    Public ReadOnly Property AttrTextLongColumnName(ByVal iAttributeName As String) As String
        Get
            Return "ATTR_" + iAttributeName + "_TXTLG"
        End Get
    End Property
    Public ReadOnly Property DataTable() As DataTable
        Get
            Return pDataTable
        End Get
    End Property
    ''' <summary>
    ''' Renames columns by position from a dictionary keyed 1 to Count: column 0 takes key 1, column
    ''' 1 takes key 2, and so on. More entries than columns makes the column lookup throw. A new
    ''' name already held by a column not yet renamed raises a DuplicateNameException, so the order
    ''' of names matters.
    ''' </summary>
    Public Sub ImportColumnNames(ByVal iColumnNames As IDictionary)
        For llColCntr As Integer = 0 To iColumnNames.Count - 1
            pDataTable.Columns(llColCntr).ColumnName = CStr(iColumnNames(llColCntr + 1))
        Next
    End Sub
End Class
