' Declares part of WebTemplate, which inherits IUDPrimaryObject and implements both IWebTemplate
' and IWebTemplateControllerCalls. The nested CTemplateInternalState keeps two Boolean flags,
' XMLAbout and XMLValid, behind Friend properties, and Clone returns a new state holding the same
' two values.
Imports System.ComponentModel 'BugID 14199

Imports dramevel.bi.et.commui
Imports dramevel.bi.et.wad.wadconst
Imports dramevel.bi.et.wad.pageobjects.IWADAlternativeTemplateRepresentation
Imports dramevel.bi.et.common
Imports dramevel.bi.et.wad.wadconst.IWebTemplate
Imports dramevel.bi.et.common.BExXMLServices
Imports dramevel.bi.et.common.BExGeneratedAll
Imports dramevel.bi.et.common.BExCommon
Imports dramevel.bi.et.wad.wadservices.wadlowlevelservices
Imports dramevel.bi.et.wad.wadcontrols
Imports mshtml

Imports dramevel.bi.et.wad.wadpageobjects.wadpageobjectsui

Partial Public Class WebTemplate
    Inherits dramevel.bi.et.wad.WADSnapShots.IUDPrimaryObject
    ' Interface from "WADServices":           
    Implements dramevel.bi.et.wad.wadconst.IWebTemplate
    ' Interface from "WADPageObjects":            
    Implements IWebTemplateControllerCalls

#Region "TemplateinternalState"

    Partial Friend Class CTemplateInternalState
        Implements dramevel.bi.et.wad.wadconst.IWebTemplate.ITemplateInternalState

        ''' <summary>
        ''' The getter and setter pass straight through to mXMLAbout, with no check and no
        ''' notification.
        ''' </summary>
        Friend Property XMLAbout() As Boolean
            Get
                Return mXMLAbout
            End Get
            Set(ByVal Value As Boolean)
                mXMLAbout = Value
            End Set
        End Property

        ''' <summary>
        ''' Like XMLAbout, this reads and writes mXMLValid directly, so only Clone takes a snapshot
        ''' of it.
        ''' </summary>
        Friend Property XMLValid() As Boolean
            Get
                Return mXMLValid
            End Get
            Set(ByVal Value As Boolean)
                mXMLValid = Value
            End Set
        End Property

        ''' <summary>
        ''' Both flags are Booleans, which are value types, so the copy keeps its values when the
        ''' source's flags change later.
        ''' </summary>
        Public Function Clone() As dramevel.bi.et.wad.wadconst.IWebTemplate.ITemplateInternalState Implements dramevel.bi.et.wad.wadconst.IWebTemplate.ITemplateInternalState.Clone
            Dim lState As New WebTemplate.CTemplateInternalState()
            lState.mXMLValid = mXMLValid
            lState.mXMLAbout = mXMLAbout
            Return lState
        End Function

    End Class

#End Region

End Class
