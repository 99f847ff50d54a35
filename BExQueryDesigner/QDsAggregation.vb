' Holds the general and the exception aggregation types together with the InfoObject name they
' refer to. Empty gives both types as Nil and an empty name. DebugProtocol writes these three
' fields as an indented block of detail lines.
Imports System

Friend Structure QDsAggregation
    Public General As QDeAggregationType
    Public [Exception] As QDeAggregationType
    Public InfoObjectName As String
    Public Sub New(ByVal iGeneral As QDeAggregationType, ByVal iException As QDeAggregationType, ByVal iInfoObjectName As String)
        Me.General = iGeneral
        Me.Exception = iException
        Me.InfoObjectName = iInfoObjectName
    End Sub
    ''' <summary>
    ''' The name is set to "" rather than left as Nothing, so the ToString call in DebugProtocol has
    ''' a string to work on.
    ''' </summary>
    Public Shared Function Empty() As QDsAggregation
        Dim lResult As New QDsAggregation(QDeAggregationType.Nil, QDeAggregationType.Nil, "")
        Return lResult
    End Function
    Public Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput)
        cProtocol.IsHierarchy = True
        cProtocol.WriteLine("Aggregation")
        ' Indent and IsDetail are reset at the end, so the protocol returns to its previous level.
        cProtocol.Indent()
        cProtocol.IsDetail = True
        cProtocol.WriteLine("General = " & Me.General.ToString)
        cProtocol.WriteLine("Exception = " & Me.Exception.ToString)
        cProtocol.WriteLine("InfoObjectName = """ & Me.InfoObjectName.ToString & """")
        cProtocol.IsDetail = False
        cProtocol.Unindent()
    End Sub
End Structure
