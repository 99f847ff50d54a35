Imports System.IO
Imports System.Xml.Serialization


''' <summary>
''' Class BExParameter
''' </summary>
''' <history>
''' 	12.05.2005 	created 
''' </history>
Public Class BExParameter
    '#########################################################
    ' Constants
    '#########################################################
    Private Const cCmdStructure As String = "RRX_S_W3QUERY"
    Private Const cFieldname As String = "ID"
    Private Const cFieldValue As String = "VALUE"
    Private Const cTableParameter As String = "PARAMETER"


    '#########################################################
    ' Structures
    '#########################################################
    Public Structure BExSer_ParameterValue
        Public Name As String
        Public Index As Integer
        Public Value As String
    End Structure

    '#########################################################
    ' Properties
    '#########################################################
    Default ReadOnly Property Item(ByVal iName As String, Optional ByVal iIndex As Integer = 0) As String
        Get
            ' A missing name and a missing index both give an empty string, so a caller cannot
            ' tell them apart from a stored empty value.
            If pParameter.Contains(iName) Then
                Dim lTmp As Hashtable
                lTmp = CType(pParameter(iName), Hashtable)
                If lTmp.Contains(iIndex) Then
                    Return lTmp(iIndex)
                Else
                    Return ""
                End If
            Else
                Return ""
            End If
        End Get

    End Property

    ReadOnly Property ItemList(ByVal iName As String) As Hashtable
        Get
            If pParameter.Contains(iName) Then
                ' This returns the stored table itself, so changes made by the caller change this
                ' parameter. The empty table for an unknown name is not stored, so changes to it
                ' are lost.
                Return CType(pParameter(iName), Hashtable)
            Else
                Return New Hashtable()
            End If
        End Get
    End Property

    '#########################################################
    ' Variables
    '#########################################################
    Private pParameter As IDictionary

    '#########################################################
    ' Subfunction
    '#########################################################
    ''' <summary>
    ''' converts the parameter dictionary into a structure list
    ''' </summary>
    ''' <history>
    ''' 	12.05.2005 	created 
    ''' </history>
    Private Function FillParamStructure() As BExSer_ParameterValue()
        Dim lParamList As New ArrayList   'List of parameter structures to return
        Dim lIdx As Integer
        Dim lHash As IDictionary
        Dim lParam As BExSer_ParameterValue

        ' Hashtable enumeration order is not insertion order, so the exported entries follow no
        ' fixed name or index order.
        For Each lName As String In pParameter.Keys
            lHash = ItemList(lName)
            For Each lIdx In lHash.Keys
                lParam.Index = lIdx
                lParam.Name = lName
                lParam.Value = Item(lName, lIdx)
                ' The structure is copied when boxed into the list, so reusing lParam on each pass
                ' does not overwrite earlier entries.
                lParamList.Add(lParam)
            Next
        Next

        Return CType(lParamList.ToArray(GetType(BExSer_ParameterValue)), BExSer_ParameterValue())
    End Function

    ''' <summary>
    ''' Provide the parameter list in XML format.  
    ''' </summary>
    ''' <returns>String containing the list in XML format.</returns>
    ''' <history>
    ''' 	08.01.2008 	created 
    ''' 	BEx Addin conditional formatting.
    ''' </history>
    Public Overloads Function ToString() As String
        Dim lOut = New StringWriter()
        Dim lParams() As BExSer_ParameterValue
        lParams = FillParamStructure()
        Try
            Dim s As New XmlSerializer(lParams.GetType)
            s.Serialize(lOut, lParams)
        Catch e As Exception
            System.Diagnostics.Trace.WriteLine("Serialization failed: " + e.Message)
            Throw
        End Try

        Return lOut.GetStringBuilder().ToString()
    End Function


    ''' <summary>
    ''' Add a parameter value for a name
    ''' </summary>
    ''' <param name="iName">Name of the parameter which should get the value</param>
    ''' <param name="iValue">Value which will be attached to the parameter</param>
    ''' <history>
    ''' 	07.06.2005 	created 
    ''' 	23.05.2008	call Add(iName, 0, iValue)
    ''' </history>
    ''' <example>
    ''' mBExParameter.Add("CH_COMP_MEMBER", "Z_FI001")
    ''' </example>
    Public Sub Add(ByVal iName As String, ByVal iValue As String)
        ' Index 0 is the slot that Item reads when no index is given.
        Add(iName, 0, iValue)
    End Sub

    ''' <summary>
    ''' Add a parameter value for a name and index
    ''' </summary>
    ''' <param name="iName">Name of the parameter which should get the value</param>
    ''' <param name="iValue">Value which will be attached to the parameter</param>        
    ''' <history>
    ''' 	07.06.2005 	created 
    ''' </history>
    ''' <example>
    ''' mBExParameter.Add("CH_COMP_MEMBER", 0, "Z_FI001")
    ''' </example>
    Public Sub Add(ByVal iName As String, ByVal iIndex As Integer, ByVal iValue As String)
        Dim lValues As Hashtable
        If pParameter.Contains(iName) = False Then
            lValues = New Hashtable
            pParameter.Add(iName, lValues)
            lValues.Add(iIndex, iValue)
        Else
            lValues = CType(pParameter.Item(iName), Hashtable)
            ' Hashtable.Add throws on a duplicate key, so an existing entry at this index is
            ' removed first; the net effect is that Add replaces the value instead of failing.
            If lValues.Contains(iIndex) Then
                lValues.Remove(iIndex)
            End If
            lValues.Add(iIndex, iValue)
        End If
    End Sub

    ''' <summary>
    ''' checks is a given value exist already in the dictionary. With name and value is checked
    ''' </summary>
    ''' <returns>true exist</returns>
    ''' <history>
    ''' 	12.05.2005 	created 
    ''' </history>
    Public Function Exist(ByVal iName As String, ByVal iValue As String) As Boolean
        ' The function returns False when the name is missing or no index holds the value.
        If pParameter.Contains(iName) Then
            ' Every index of the name is checked, so a match at any index counts.
            For Each lIndex As Object In CType(pParameter(iName), Hashtable).Keys
                If iValue = CStr(CType(pParameter(iName), Hashtable)(lIndex)) Then
                    Exist = True
                    Exit Function
                End If
            Next
        End If
    End Function


    '#########################################################
    ' Constructor/Destructor  
    '#########################################################
    Public Sub New()
        pParameter = New Hashtable
    End Sub

    Public Function Clone() As BExParameter
        Dim lNew As New BExParameter
        Dim lDictEnum As IDictionaryEnumerator
        Dim lDict As IDictionaryEnumerator
        Dim lName As Object
        Dim lKey As Object
        Dim lValues As Hashtable
        Dim lNewValues As Hashtable

        lDictEnum = pParameter.GetEnumerator()
        Do While lDictEnum.MoveNext()
            lName = lDictEnum.Key
            lDict = CType(pParameter(lName), Hashtable).GetEnumerator()
            lValues = pParameter(lName)
            ' Each name gets a new inner table, so later Add calls on either object do not affect
            ' the other.
            lNewValues = New Hashtable()
            Do While lDict.MoveNext()
                lKey = lDict.Key
                lNewValues.Add(lKey, lValues.Item(lKey))
            Loop
            lNew.pParameter.Add(lName, lNewValues)

        Loop
        Clone = lNew
    End Function
End Class
