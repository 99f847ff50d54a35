' The parts of the designer's constants library (WADConst) that the token search calls.
Namespace Global.dramevel.bi.et.wad.wadconst

    ''' <summary>
    ''' Designer texts of report RSWADWADTEXTS; "&amp;1" ... take the substitutions.
    ''' </summary>
    Public Class WADR3Text
        Public Shared Function WADText(ByVal iKey As String, ByVal iDefault As String, ByVal ParamArray iSubs() As String) As String
            Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSWADWADTEXTS", iKey, iDefault, iSubs)
        End Function
    End Class

    ''' <summary>
    ''' Binds the prefix bi to the namespace of the tag list file.
    ''' </summary>
    Public Class BINamespaceManager
        Private Shared smMgr As XmlNamespaceManager
        Public Shared ReadOnly Property xmlnsmgr() As XmlNamespaceManager
            Get
                If smMgr Is Nothing Then
                    Dim lDoc As XmlDocument = Resources.TagListFile.TagListFileDoc
                    smMgr = New XmlNamespaceManager(lDoc.NameTable)
                    smMgr.AddNamespace("bi", lDoc.DocumentElement.NamespaceURI)
                End If
                Return smMgr
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Captions, descriptions and groups of the tags, read from the attributes of their entry in
    ''' the tag list file; a name that is not listed gives empty texts.
    ''' </summary>
    Public Class WADcMetadata

        Public Class MItemEntry
            Public Caption As String
            Public Description As String
            Public Groupname As String
        End Class

        Public Class ParamEntry
            Inherits MItemEntry
            Public ParamType As String
        End Class

        Private Shared Function GetTag(ByVal iElement As String, ByVal iName As String) As XmlElement
            Dim lTag As XmlElement = Resources.TagListFile.TagListFileDoc.SelectSingleNode("//bi:" & iElement & "[@name='" & iName & "']", BINamespaceManager.xmlnsmgr)
            If lTag Is Nothing Then lTag = Resources.TagListFile.TagListFileDoc.CreateElement("empty")
            Return lTag
        End Function

        Private Shared Function Fill(ByVal iEntry As MItemEntry, ByVal iTag As XmlElement) As MItemEntry
            iEntry.Caption = iTag.GetAttribute("caption")
            iEntry.Description = iTag.GetAttribute("description")
            iEntry.Groupname = iTag.GetAttribute("group")
            Return iEntry
        End Function

        Public Shared Function getParameter(ByVal iName As String) As ParamEntry
            Dim lTag As XmlElement = GetTag("TAG", iName)
            Dim lEntry As ParamEntry = CType(Fill(New ParamEntry, lTag), ParamEntry)
            lEntry.ParamType = lTag.GetAttribute("type")
            Return lEntry
        End Function

        Public Shared Function getMItem(ByVal iName As String) As MItemEntry
            Return Fill(New MItemEntry, GetTag("TAG", iName))
        End Function

        Public Shared Function getNonMItem(ByVal iName As String) As MItemEntry
            Return Fill(New MItemEntry, GetTag("METATAG", iName))
        End Function

    End Class

    Namespace Resources

        ''' <summary>
        ''' The tag list file taglist.xml beside this assembly.
        ''' </summary>
        Public Class TagListFile
            Private Shared smDoc As dramevel.bi.et.common.BExXMLServices.BExXMLDoc

            Public Shared ReadOnly Property TagListFileLocation() As String
                Get
                    Return System.IO.Path.Combine(System.IO.Path.GetDirectoryName(GetType(TagListFile).Assembly.Location), "taglist.xml")
                End Get
            End Property

            Public Shared ReadOnly Property TagListFileDoc() As dramevel.bi.et.common.BExXMLServices.BExXMLDoc
                Get
                    If smDoc Is Nothing Then
                        smDoc = New dramevel.bi.et.common.BExXMLServices.BExXMLDoc
                        smDoc.Load(TagListFileLocation)
                    End If
                    Return smDoc
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Icons of the tag kinds in the shared small image list.
        ''' </summary>
        Public Class WADImages
            Public Const IconIndex_bicommand As Integer = dramevel.bi.et.common.BExSharedImageList.BExImage.TLB_WAD_ANYTAG
            Public Const IconIndex_bidata_provider As Integer = dramevel.bi.et.common.BExSharedImageList.BExImage.OT_QUERY
            Public Const IconIndex_biitem As Integer = dramevel.bi.et.common.BExSharedImageList.BExImage.OT_WEBITEM
            Public Const IconIndex_bikeyword As Integer = dramevel.bi.et.common.BExSharedImageList.BExImage.TLB_WAD_ANYTAG
        End Class

    End Namespace

End Namespace
