Imports dramevel.ip.bi.xml
Imports dramevel.bi.et.wad.wadconst
Imports dramevel.bi.et.wad.wadconst.IWebTemplate
Imports dramevel.bi.et.wad.wadconst.IWebItem
Imports dramevel.bi.et.wad.wadconst.WADConstants
Imports dramevel.bi.et.wad.wadconst.WADConstants.ICFProperty
Imports dramevel.bi.wad.lowlevelservices
Imports dramevel.bi.et.wad.WADSnapShots

Partial Public Class WebTemplate
    Implements IUDPrimaryObject
    Implements IWebTemplateControllerCalls
    Implements IWebTemplate

    ''' <summary>
    ''' Two flags of a template's state, replaced as a whole through Clone.
    ''' </summary>
    Friend Class CTemplateInternalState
        Implements dramevel.bi.et.wad.wadconst.IWebTemplate.ITemplateInternalState

        ''' <summary>
        ''' A new instance starts with both flags False until a caller sets them.
        ''' </summary>
        Dim mXMLValid As Boolean
        Dim mXMLAbout As Boolean

        Friend Property XMLValid() As Boolean Implements dramevel.bi.et.wad.wadconst.IWebTemplate.ITemplateInternalState.XMLValid
            Get
                Return mXMLValid
            End Get
            Set(ByVal Value As Boolean)
                mXMLValid = Value
            End Set
        End Property

        Friend Property XMLAbout() As Boolean Implements dramevel.bi.et.wad.wadconst.IWebTemplate.ITemplateInternalState.XMLAbout
            Get
                Return mXMLAbout
            End Get
            Set(ByVal Value As Boolean)
                mXMLAbout = Value
            End Set
        End Property

        ''' <summary>
        ''' Creates and returns a deep copy of the object. The underlying snapshot mechnism depends on this operating appropriately.
        ''' </summary>
        ''' <remarks>Speed is a factor here. We are doing it by hand to ensure speed (instead of using reflection)</remarks>
        Public Function Clone() As dramevel.bi.et.wad.wadconst.IWebTemplate.ITemplateInternalState Implements dramevel.bi.et.wad.wadconst.IWebTemplate.ITemplateInternalState.Clone
            Dim cloneToReturn As New CTemplateInternalState

            ' Every field must be copied here; one left out reads back as False in the clone,
            ' and snapshots restored from it would lose that value. Both fields are Booleans,
            ' so this copy shares nothing with the source.
            cloneToReturn.mXMLValid = Me.mXMLValid
            cloneToReturn.mXMLAbout = Me.mXMLAbout

            Return cloneToReturn
        End Function
    End Class

End Class
