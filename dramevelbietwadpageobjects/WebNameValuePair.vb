' Holds a name and a value key as a simple pair exposed through IWebNameValuePair. Clone produces
' a new, separate pair object.
Imports System

Imports dramevel.pcuiproxy
Imports dramevel.bi.et.common
Imports dramevel.bi.wad
Imports dramevel.bi.et.wad.wadconst
Imports dramevel.bi.et.xmlserv
Imports dramevel.bi.et.wad.lowlevelservices

Public Class WebNameValuePair
  Implements IWebNameValuePair

  Private gName As String
  Private gValueKey As String

  Public Property Name() As String Implements IWebNameValuePair.Name
    Get
      Return Me.gName
    End Get
    Set(ByVal Value As String)
      Me.gName = Value
    End Set
  End Property


  Public Function Clone() As IWebNameValuePair Implements IWebNameValuePair.Clone
    Dim NewNVPair As IWebNameValuePair

    ' Builds a fresh WebNameValuePair and copies both properties through the interface, so later
    ' changes to the clone do not touch this pair.
    NewNVPair = New WebNameValuePair()
    With NewNVPair
      .Name = Me.Name
      .ValueKey = Me.ValueKey
    End With

    Return NewNVPair
  End Function

  Public Property ValueKey() As String Implements IWebNameValuePair.ValueKey
    Get

    End Get
    Set(ByVal Value As String)
      Me.gValueKey = Value
    End Set
  End Property

End Class
