Option Explicit On 
Option Strict On

Imports System.Xml.Serialization
Imports System.IO

''' <summary>
''' Parameter information for workbook
''' </summary>
Public Class BExParameter

    ''' <summary>Kind of a parameter value; callers pass it as the index of a single value (0).</summary>
    Public Enum e_Types
        lng
    End Enum

#Region " private constants "
    Private Const cCmdStructure As String = "RRX_S_W3QUERY"
    Private Const cFieldname As String = "ID"
    Private const cFieldValue As String = "VALUE"
    Private const cTableParameter as String = "PARAMETER"
#End Region

#Region " private members "
    ''' <summary>
    ''' Maps each parameter name to a Hashtable of Integer index to String value. Add and Clone only
    ''' ever store Hashtables here, which the casts below rely on.
    ''' </summary>
    Private pParameter As IDictionary
#End Region

    ''' <summary>
    ''' Access parameter value
    ''' </summary>
    ''' <param name="iName">parameter name</param>
    ''' <param name="iIndex">parameter index</param>
    ''' <remarks>returns the parameter value</remarks>
    Default Public ReadOnly Property Item(ByVal iName As String, Optional ByVal iIndex As Integer = 0) As String
        Get
            If pParameter.Contains(iName) Then
                ' A missing name or a missing index both give "" rather than Nothing, so callers
                ' cannot tell an unset value from an empty one.
                Dim psDictionary As IDictionary = CType(pParameter(iName), Hashtable)
                If psDictionary.Contains(iIndex) Then
                    Return CStr(psDictionary(iIndex))
                Else
                    Return ""
                End If
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' Access parameter values
    ''' </summary>
    ''' <param name="iName">parameter name</param>
    ''' <remarks>returns the parameter values in a dictionary</remarks>
    Public ReadOnly Property ItemList(ByVal iName As String) As IDictionary
        Get
            If pParameter.Contains(iName) Then
                ' Returns the stored table itself, so changes made through it change this object.
                ' An unknown name gets a fresh empty table that is not stored.
                Return CType(pParameter(iName), Hashtable)
            Else
                Return New Hashtable
            End If
        End Get
    End Property

    ''' <summary>
    ''' Serialize parameters to string
    ''' </summary>
    Public Function ToString() As String
        Dim psSWriter As StringWriter
        Dim psSerializer As XmlSerializer

        Dim psSerialize As BExSer_ParameterValue()

        psSWriter = New StringWriter

        psSerialize = FillParamStructure()

        ' If serialization fails, the error is only traced and whatever was written so far is
        ' returned, possibly an empty string.
        Try
            psSerializer = New XmlSerializer(psSerialize.GetType)
            psSerializer.Serialize(psSWriter, psSerialize)
        Catch iEx As Exception
            Trace.WriteLine("Serialization failed: " + iEx.Message)
        End Try

        Return psSWriter.GetStringBuilder.ToString

    End Function

    ''' <summary>
    ''' fills workbook parameters in structure
    ''' </summary>
    Private Function FillParamStructure() As BExSer_ParameterValue()
        Dim pArrayList As New ArrayList
        For Each psName As String In pParameter.Keys

            ' The name comes from the keys, so this always returns the stored table, never the
            ' empty fallback.
            Dim psSubDictionary As IDictionary = ItemList(psName)

            ' Keys are cast to Integer, which Add guarantees. Output order follows Hashtable
            ' enumeration, not insertion or index order.
            For Each psIndex As Integer In psSubDictionary.Keys
                Dim psWorkbookParam As BExSer_ParameterValue
                psWorkbookParam.Index = psIndex
                psWorkbookParam.Name = psName
                psWorkbookParam.Value = Item(psName, psIndex)
                pArrayList.Add(psWorkbookParam)
            Next
        Next

        ' The typed ToArray is needed so XmlSerializer sees BExSer_ParameterValue(). An empty
        ' container yields an empty array.
        Return CType(pArrayList.ToArray(GetType(BExSer_ParameterValue)), BExSer_ParameterValue())

    End Function

    ''' <summary>
    ''' Adds a parameter to the container 
    ''' </summary>
    ''' <param name="iName">name of parameter</param>
    ''' <param name="iValue">value of the parameter</param>
    Public Sub Add(ByVal iName As String, ByVal iValue As String)
        ' Index 0 matches the default index used by Item, so Add("A", "x") is read back by
        ' Item("A").
        Add(iName, 0, iValue)
    End Sub

    ''' <summary>
    ''' Adds a indexed parameter to the container
    ''' </summary>
    ''' <param name="iName">name of parameter</param>
    ''' <param name="iIndex">index of parameter</param>
    ''' <param name="iValue">value of the parameter</param>
    Public Sub Add(ByVal iName As String, Optional ByVal iIndex As Integer = 0, Optional ByVal iValue As String = "")

        Dim psDictionary As Hashtable

        If Not pParameter.Contains(iName) Then
            psDictionary = New Hashtable
            pParameter.Add(iName, psDictionary)
            psDictionary.Add(iIndex, iValue)
        Else
            psDictionary = CType(pParameter(iName), Hashtable)
            ' Hashtable.Add throws on a duplicate key, so the old entry is removed first and the
            ' later value replaces it.
            If psDictionary.Contains(iIndex) Then
                psDictionary.Remove(iIndex)
            End If
            psDictionary.Add(iIndex, iValue)
        End If

    End Sub

    ''' <summary>
    ''' Clones the current object
    ''' </summary>
    ''' <returns>a copy of BExParameter</returns>
    Public Function Clone() As BExParameter

        Dim psTarget As New BExParameter
        Dim psHashtable, psSubHashtable As Hashtable

        Dim psKey As Object
        For Each psKey In pParameter.Keys
            psHashtable = CType(pParameter(psKey), Hashtable)
            ' New inner tables keep edits to the copy from reaching the source. The String values
            ' themselves are shared.
            psSubHashtable = New Hashtable

            Dim psSubKey As Object
            For Each psSubKey In psHashtable.Keys
                psSubHashtable.Add(psSubKey, psHashtable.Item(psSubKey))
            Next
            psTarget.pParameter.Add(psKey, psSubHashtable)
        Next
        Clone = psTarget
    End Function

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()
        pParameter = New Hashtable
    End Sub

    ''' <summary>
    ''' Check if parameter (e.g. RV_VARIABLE2[2] = 5) has already been created
    ''' </summary>
    ''' <param name="iName">name of parameter</param>
    ''' <param name="iValue">value of the parameter</param>
    ''' <returns>true if parameter already exists</returns>
    Public Function Exist(ByVal iName As String, ByVal iValue As String) As Boolean
        If pParameter.Contains(iName) Then
            Dim psKey As Object
            For Each psKey In CType(pParameter(iName), Hashtable).Keys
                ' Only values are compared and the index is ignored. After Add("V", 2, "5"),
                ' Exist("V", "5") is True for every index.
                If iValue = CStr(CType(pParameter(iName), Hashtable).Item(psKey)) Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function

    ''' <summary>
    ''' Structure for serialization
    ''' </summary>
    Public Structure BExSer_ParameterValue
        Dim Name As String
        Dim Index As Integer
        Dim Value As String
    End Structure

End Class
