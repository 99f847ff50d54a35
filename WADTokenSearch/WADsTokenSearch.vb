' Maps a freely typed parameter, command, item, data provider or keyword name onto a known token
' from the tag list resource, asking the user when the match is unclear. Init, run by the shared
' constructor, fills three shared structures: an xtoken-to-token table, a token-to-type table and
' a space-separated string of all xtokens. An xtoken is the name lower-cased, stripped of
' underscores and wrapped in '%'. BestApproximation builds that form from its input, looks for an
' exact hit in the string, and otherwise ranks candidates through WADsLooseMatch, then decides
' automatically or through a dialog; WordDistance reuses the same matcher to compare plain words.
Imports System.IO
Imports System.Xml
Imports System.Windows.Forms
Imports dramevel.bi.et.wad.wadbackendserv
Imports dramevel.bi.et.wad.wadconst
Imports dramevel.bi.et.wad.wadconst.BINamespaceManager
Imports dramevel.bi.et.common.BExXMLServices
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.tools.cafe.controls.bexshared
Imports dramevel.bi.et.common

Public Class WADsTokenSearch

    ''' <summary>
    ''' Records which kind of tag a token came from; each token keeps the first kind it was
    ''' registered with.
    ''' </summary>
    Friend Enum EnumTokenType
        PARAMETERNAME
        KEYWORD
        COMMANDTYPE
        ITEMTYPE
        DPTYPE
    End Enum

    ''' <summary>
    ''' Weight limits on the 0..1000 scale: a leader above cThreshholdBlind is taken without asking
    ''' when the runner-up is below cThreshhold or more than cSafeDelta behind.
    ''' </summary>
    Friend Const cThreshhold As Integer = 300
    Friend Const cThreshholdBlind = 700
    Private Const cSafeDelta As Integer = 300

    ''' <summary>
    ''' Space-separated list of all registered xtokens; this is the text that the fuzzy matcher
    ''' searches.
    ''' </summary>
    Private Shared mSSB As New StringWriter
    Private Shared pMDInfo As BExXMLDoc
    Private Shared pMDXmlElement As XmlElement
    ''' <summary>
    ''' Tag nodes that Init postpones because they are hidden or unassigned; they are added last, so
    ''' visible tags win any xtoken collision.
    ''' </summary>
    Private Shared pRestTagList As ArrayList

    ''' <summary>
    ''' Maps an xtoken to its token name; only the first tag producing a given xtoken is stored.
    ''' </summary>
    Private Shared smHshXTokenToToken As Hashtable
    Private Shared smHshTokenToTokenType As Hashtable

    ''' <summary>
    ''' Builds all tables before first use; calling Init again rebuilds them from scratch.
    ''' </summary>
    Shared Sub New()
        Init()
    End Sub

    ''' <summary>
    ''' Returns the token chosen for iParamName, or an empty string for empty input. When nothing is
    ''' chosen (no candidate, or the dialog is cancelled, aborted or ignored), the input comes back
    ''' unchanged. Example: "My_Param" is looked up as "%myparam%".
    ''' </summary>
    Public Shared Function BestApproximation(ByVal iParamName As String, ByVal iParentForm As Form, ByRef iIgnoreAll As Boolean) As String
        Dim bestMatch As String
        Dim XToken As String
        Dim XName As String

        If iParamName = String.Empty Then
            Return String.Empty
        End If

        XName = iParamName.Replace("_", "").ToLower
        XToken = "%" & XName & "%"

        bestMatch = BestApproximationList(iParamName, XToken, iParentForm, iIgnoreAll)
        If bestMatch = String.Empty Then
            Return iParamName
        Else
            ' The chosen value is an xtoken, so it is mapped back to the token name as it was
            ' registered.
            Return getTokenFromXToken(bestMatch)
        End If

    End Function
    Private Shared Function BestApproximationList(ByVal iQuest As String, ByVal iXParam As String, ByVal iParentForm As Form, ByRef iIgnoreAll As Boolean) As String

        Dim sptPar As ArrayList
        Dim MatchWeight As Hashtable

        Dim astrResult As String = GetXParamList()

        ' A substring hit on the '%'-wrapped form is taken as exact, so the fuzzy search and the
        ' dialog are skipped.
        If astrResult.IndexOf(iXParam) > -1 Then
            Return iXParam
        End If

        WADsLooseMatch.GetBestApproximation(iXParam, astrResult, sptPar, MatchWeight)

        ' Candidates arrive sorted by descending weight, so index 0 is the leader and index 1 the
        ' runner-up.
        If sptPar Is Nothing OrElse sptPar.Count = 0 Then
            Return String.Empty
        Else

            ' The branches are tried in order: a sole candidate; a perfect leader over an
            ' imperfect runner-up; a leader above 700 with a runner-up under 300; a leader above
            ' 700 more than 300 ahead; otherwise the dialog. Example: 800 against 450 is decided
            ' automatically because 450+300 < 800, while 800 against 600 opens the dialog.
            If sptPar.Count = 1 Then
                'only one result
                Return CStr(sptPar(0))
            ElseIf CInt(MatchWeight(sptPar(0))) = 1000 AndAlso CInt(MatchWeight(sptPar(1))) < 1000 Then
                Return CStr(sptPar(0))
            ElseIf CInt(MatchWeight(sptPar(0))) > cThreshholdBlind AndAlso CInt(MatchWeight(sptPar(1))) < cThreshhold Then
                Return CStr(sptPar(0))
            ElseIf CInt(MatchWeight(sptPar(0))) > cThreshholdBlind AndAlso CInt(MatchWeight(sptPar(1))) + cSafeDelta < CInt(MatchWeight(sptPar(0))) Then
                Return CStr(sptPar(0))
            ElseIf CInt(MatchWeight(sptPar(0))) > cThreshholdBlind AndAlso CInt(MatchWeight(sptPar(1))) > cThreshholdBlind Then
                Return PromptRequestUser(iQuest, sptPar, MatchWeight, cSafeDelta, iParentForm, iIgnoreAll)
            Else
                Return PromptRequestUser(iQuest, sptPar, MatchWeight, 0, iParentForm, iIgnoreAll)
            End If
        End If

    End Function
    Private Shared Function GetXParamList() As String
        Return mSSB.GetStringBuilder.ToString
    End Function

    ''' <summary>
    ''' Resets all shared tables and refills them from the tag list document in three passes.
    ''' Visible TAG entries come first, then METATAG entries as keywords, then the postponed hidden
    ''' entries, so an earlier pass owns any xtoken that a later pass also produces.
    ''' </summary>
    Public Shared Sub Init()

        smHshXTokenToToken = New Hashtable
        smHshTokenToTokenType = New Hashtable
        mSSB = New StringWriter

        Dim i As Integer
        Dim pTagListNode As XmlElement
        Dim pTagModeOfTagList As String
        Dim pTokenName As String
        Dim pTokenType As String
        Dim pTagRead As Boolean
        Dim cqSpec As XmlNodeList
        Dim cTagListFiledoc As BExXMLDoc
        cTagListFiledoc = Resources.TagListFile.TagListFileDoc
        cqSpec = cTagListFiledoc.SelectNodes("//bi:TAG", xmlnsmgr)

        pRestTagList = New ArrayList

        ' find all tags with full info


        For Each pTagListNode In cqSpec
            i = i + 1

            pTagModeOfTagList = pTagListNode.GetAttribute("genericname")
            pTokenName = pTagListNode.GetAttribute("name")
            Select Case pTagModeOfTagList

                Case "param"
                    Dim mdParamEntry As WADcMetadata.ParamEntry = _
                        WADcMetadata.getParameter _
                               (pTokenName)

                    pTokenType = mdParamEntry.ParamType
                    Dim aGroup As String = mdParamEntry.Groupname

                    ' Parameters are postponed when their type is HIDDEN or their group is
                    ' PGR_UNASSIGNED; commands, items and data providers below are postponed only
                    ' for the group CGR_HIDDEN.
                    If (Not pTokenType Is Nothing AndAlso pTokenType.Equals("HIDDEN")) OrElse (Not aGroup Is Nothing AndAlso aGroup.Equals("PGR_UNASSIGNED")) Then
                        pRestTagList.Add(pTagListNode)
                        Continue For
                    Else
                        pTagRead = Try2AddTag(pTokenName, pTokenName, EnumTokenType.PARAMETERNAME)
                    End If


                Case "command"
                    Dim mItem As WADcMetadata.MItemEntry = _
                        WADcMetadata.getMItem _
                                      (pTokenName)
                    Dim aGroup As String = mItem.Groupname

                    If aGroup.Equals("CGR_HIDDEN") Then
                        pRestTagList.Add(pTagListNode)
                    Else
                        pTagRead = Try2AddTag(pTokenName, pTokenName, EnumTokenType.COMMANDTYPE)
                    End If

                Case "item"
                    Dim mItem As WADcMetadata.MItemEntry = _
                        WADcMetadata.getMItem _
                                      (pTokenName)
                    Dim aGroup As String = mItem.Groupname

                    If aGroup.Equals("CGR_HIDDEN") Then
                        pRestTagList.Add(pTagListNode)
                    Else
                        pTagRead = Try2AddTag(pTokenName, pTokenName, EnumTokenType.ITEMTYPE)
                    End If

                Case "data_provider"
                    Dim mItem As WADcMetadata.MItemEntry = _
                        WADcMetadata.getMItem _
                                      (pTokenName)

                    Dim aGroup As String = mItem.Groupname

                    If aGroup.Equals("CGR_HIDDEN") Then
                        pRestTagList.Add(pTagListNode)
                    Else
                        pTagRead = Try2AddTag(pTokenName, pTokenName, EnumTokenType.DPTYPE)
                    End If
            End Select


        Next

        cqSpec = cTagListFiledoc.SelectNodes("//bi:METATAG", xmlnsmgr)

        For Each pTagListNode In cqSpec
            i = i + 1

            Try2AddTag(pTagListNode.GetAttribute("name"), pTagListNode.GetAttribute("name"), EnumTokenType.KEYWORD)
        Next

        Try2ProcessRestTags()

    End Sub

    ''' <summary>
    ''' Registers each postponed tag under its kind and writes an admin trace line when its xtoken
    ''' already belongs to another tag.
    ''' </summary>
    Private Shared Sub Try2ProcessRestTags()
        Dim pTagListNode As XmlElement
        Dim pTagModeOfTagList As String
        Dim pTokenName As String
        Dim pTagRead As Boolean
        For Each pTagListNode In pRestTagList
            pTagModeOfTagList = pTagListNode.GetAttribute("genericname")
            pTokenName = pTagListNode.GetAttribute("name")
            Select Case pTagModeOfTagList
                Case "param"
                    pTagRead = Try2AddTag(pTokenName, pTokenName, EnumTokenType.PARAMETERNAME)

                Case "command"
                    pTagRead = Try2AddTag(pTokenName, pTokenName, EnumTokenType.COMMANDTYPE)

                Case "item"
                    pTagRead = Try2AddTag(pTokenName, pTokenName, EnumTokenType.ITEMTYPE)

                Case "data_provider"
                    pTagRead = Try2AddTag(pTokenName, pTokenName, EnumTokenType.DPTYPE)

            End Select
            If Not pTagRead Then
                BExTrace.WriteLineADMIN("Keyword could not be added without conflicts: ", pTokenName)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Registers iParamname under the xtoken of iAlias and appends that xtoken to the list. It
    ''' returns False and changes nothing when the xtoken is already present; for example, the alias
    ''' "Data_Provider" yields "%dataprovider%".
    ''' </summary>
    Private Shared Function Try2AddTag(ByVal iAlias As String, ByVal iParamname As String, ByVal iTokenType As EnumTokenType) As Boolean
        Dim aXToken As String
        aXToken = "%" & iAlias.Replace("_", "").ToLower & "%"

        If Not smHshXTokenToToken.ContainsKey(aXToken) Then
            smHshXTokenToToken.Add(aXToken, iParamname)

            ' use the first added
            If Not smHshTokenToTokenType.ContainsKey(iParamname) Then
                smHshTokenToTokenType.Add(iParamname, iTokenType)
            End If
            ' A separating space goes before every xtoken except the first, which keeps the list
            ' in the space-separated form that WADsLooseMatch splits into words.
            If mSSB.GetStringBuilder.ToString.Length > 0 Then
                mSSB.Write(" ")
            End If
            mSSB.Write(aXToken)
            Return True
        Else
            Return False
        End If

    End Function

    Friend Shared Function getTokenFromXToken(ByVal iXToken As String) As String
        Return CStr(smHshXTokenToToken(iXToken))
    End Function

    Friend Shared Function getTokenTypeFromXToken(ByVal iXToken As String) As EnumTokenType
        Return CInt(smHshTokenToTokenType(getTokenFromXToken(iXToken)))
    End Function

    ''' <summary>
    ''' An unknown token yields 0 through CInt(Nothing), which is PARAMETERNAME.
    ''' </summary>
    Friend Shared Function getTokenTypeFromToken(ByVal iToken As String) As EnumTokenType
        Return CInt(smHshTokenToTokenType(iToken))
    End Function

    ''' <summary>
    ''' Shows the best-match dialog with the ranked candidates and their weights. OK returns the
    ''' xtoken picked in the dialog, Abort and Cancel return empty, and Ignore also sets iIgnoreAll
    ''' so the caller can tell a single skip from skipping a whole sequence.
    ''' </summary>
    Private Shared Function PromptRequestUser(ByVal iQuest As String, ByVal iResultArray As ArrayList, ByVal iREsultWeights As Hashtable, ByVal iThreshhold As Integer, ByVal iPArentForm As Form, ByRef iIgnoreAll As Boolean) As String
        Dim aDlg As New WADdlgBestMatch
        aDlg.Init(iQuest, iResultArray, iREsultWeights, iThreshhold)

        Dim iDlgResult As DialogResult = WADDialogStarter.ShowDialog(aDlg, iPArentForm, Nothing, Nothing)

        If iDlgResult = DialogResult.OK Then
            Return aDlg.ResultXParam
        ElseIf iDlgResult = DialogResult.Abort Then
            Return String.Empty
        ElseIf iDlgResult = DialogResult.Cancel Then
            ' if use selected none, empty is returned.
            Return String.Empty
        ElseIf iDlgResult = DialogResult.Ignore Then
            'the idea of ignore is desired for places, where the result is not important,
            'e.g. the GL convert tool wants the action be redone twice the result does not matter
            'it is already save for another bug of double defined token, where the treattment of tokens is not correct
            REM The calling process is set to ignore, the result is used to distinquise ignoring current param and ignoring a sequence of such params.
            iIgnoreAll = True
            Return String.Empty
        Else
            ' Any other result is reported through the trace and falls through to an empty string.
            Log.Trace.Fail("Unallowed dialog return value" & iDlgResult, "")
        End If
        Return String.Empty

    End Function

    ''' <summary>
    ''' Rates how alike two words are on a 0..1000 scale; identical single words give 1000.
    ''' iWordB is treated as a word list, so if it holds spaces, its best word counts. When no
    ''' word scores above 20, the result is 0.
    ''' </summary>
    Public Shared Function WordDistance(ByVal iWordA As String, ByVal iWordB As String) As Double
        Dim sptPar As ArrayList
        Dim MatchWeight As Hashtable
        ' Wrapping both sides in '%' gives them the shape of xtokens, so the delimiters take part
        ' in the n-grams; if iWordB holds spaces, the '%' attaches only to its first and last
        ' word.
        iWordA = "%" & iWordA & "%"
        iWordB = "%" & iWordB & "%"

        ' When iWordB is too long, the matcher returns early and leaves sptPar Nothing, which the
        ' next test turns into 0.
        WADsLooseMatch.GetBestApproximation(iWordA, iWordB, sptPar, MatchWeight)
        If sptPar Is Nothing OrElse sptPar.Count = 0 Then
            Return 0
        ElseIf sptPar.Count > 0 Then
            ' The first entry carries the highest weight, already a whole number from 21 to 1000.
            Dim aWeight As Double = CDbl(MatchWeight(CStr(sptPar(0))))
            Return CInt(aWeight)

        Else
            Return 0
        End If

    End Function

End Class
