' Supplies one shared factory instance and generates unique default names for new web items in a
' template. DefInstance creates the instance lazily on first access. Both DefaultName overloads
' build candidates from a base text plus an increasing number and rescan every item tag of the
' template until no name attribute matches.
Option Explicit On

Imports System.Xml

Imports dramevel.pcuiproxy
Imports dramevel.bi.et.common
Imports dramevel.bi.et.wad
Imports dramevel.bi.et.wad.wadconst
Imports dramevel.bi.et.xmlserv
Imports dramevel.bi.et.wad.lowlevelservices
Imports dramevel.bi.et.wad.services.servicedefinitions

Public Class WebItemTagFactory
  Implements IWebItemTagFactory

  Private Shared sDefault As WebItemTagFactory


  Public Shared ReadOnly Property DefInstance() As WebItemTagFactory
    Get
      If sDefault Is Nothing Then sDefault = New WebItemTagFactory()
      Return sDefault
    End Get
  End Property

  Private Function DefaultName(ByVal iTemplate As IWebTemplate, ByVal iItem As IWebRenderer) As String
    Dim webItem As XmlElement
    Dim selected As Integer = 0
    Dim searching As Boolean = True
    Do Until Not (searching)
      selected += 1
      ' Counting starts at 1, so if items Chart_1 and Chart_2 already exist, base text Chart
      ' yields Chart_3; each attempt rescans all item tags.
      DefaultName = iItem.Text & "_" & selected
      searching = False
      For Each webItem In iTemplate.ItemTags()
        If webItem.GetAttribute("name") = DefaultName Then
          searching = True
        End If
      Next
    Loop
  End Function

  Private Function DefaultName(ByVal iTemplate As IWebTemplate, ByVal iItem As XmlElement) As String
    Dim webItem As XmlElement
    Dim selected As Integer = 0
    Dim searching As Boolean = True
    Do Until Not (searching)
      selected += 1
      ' Same search as the renderer overload, but the base text comes from WebLibItem.Text of the
      ' library node.
      DefaultName = WebLibItem.Text(iItem) & "_" & selected
      searching = False
      For Each webItem In iTemplate.ItemTags()
        If webItem.GetAttribute("name") = DefaultName Then
          searching = True
        End If
      Next
    Loop
  End Function
End Class
