' Offers replacement candidates for an unrecognized term and returns the one the user picks. Init
' must run before the dialog is shown: it resets the shared quality table, then adds one
' TokenListViewItem for each candidate whose weight passes the threshold. Double-click or Change
' stores the selected item's Tag in ResultXParam and returns OK, while Ignore clears it and
' returns Cancel. Changing the selection fills the detail area and enables Help according to the
' token type, and Help opens the matching documentation.
Imports dramevel.bi.et.wad.wadconst.WADR3Text
Imports dramevel.bi.et.wad.wadconst.WADcMetadata
Imports dramevel.bi.et.wad.wadconst.Resources.WADImages
Imports dramevel.bi.et.common
Imports dramevel.bi.et.wad.WADBackend
Public Class WADdlgBestMatch

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Fills the button and column texts through WADText, giving each a key and a default text, and
    ''' blanks the detail area until an item is selected.
    ''' </summary>
    Private Sub WADdlgBestMatch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.btnCorrect.Text = WADText("834", "Change")
        Me.btnIgnore.Text = WADText("801", "Ignore")
        Me.btnIgnoreAll.Text = WADText("805", "Ignore All")

        Me.lcoParameter.Text = WADText("803", "BI-Term")
        Me.lcoCaption.Text = WADText("434", "Caption")
        Me.lcoQual.Text = WADText("800", "Probability")

        Me.txtObjectInfo.Text = ""
        Me.txtObjectLongText.Text = ""
        Me.pctObjectLogo.Image = Nothing
    End Sub

    ''' <summary>
    ''' Holds the full X-token of the chosen item after OK, String.Empty after Ignore, and Nothing
    ''' if neither handler ran.
    ''' </summary>
    Public ReadOnly Property ResultXParam() As String
        Get
            Return mResultXParam
        End Get
    End Property
    Dim mResultXParam As String
    ''' <summary>
    ''' Holds the token of the current single selection and is cleared when the selection is not
    ''' exactly one item.
    ''' </summary>
    Dim mSelToken As String

    ''' <summary>
    ''' iResultWeights is keyed by the same strings as iResultArray; a missing key converts to 0.
    ''' Only weights strictly above iThreshhold are listed, in array order, and a weight of 850
    ''' becomes quality 85.0.
    ''' </summary>
    Friend Sub Init(ByVal iQuest As String, _
                    ByVal iResultArray As ArrayList, _
                    ByVal iResultWeights As Hashtable, _
                    ByVal iThreshhold As Integer)

        Me.Text = WADText("835", "BI Term Correction Assistant")
        Me.txtTopName.Text = WADText("836", "Unrecognized Term '&1'", iQuest)
        Me.txtTopDescription.Text = WADText("837", "Choose an alternative for this term or press '&1' to leave it unchanged.", btnIgnore.Text)

        lsvParameters.LargeImageList = BExSharedImageList.SmallImageList
        lsvParameters.SmallImageList = BExSharedImageList.SmallImageList

        ' Restarts distinct-quality counting so background colours begin again from the first
        ' candidate of this call.
        TokenListViewItem.Reset()
        'Add all Results as items to Listviews
        For Each resultString As String In iResultArray
            If CType(iResultWeights.Item(resultString), Integer) > iThreshhold Then

                Dim quality As Double = CType(iResultWeights.Item(resultString), Integer) / 10.0
                'Add all other objects as items
                Me.lsvParameters.Items.Add(New TokenListViewItem(resultString, quality))
            End If
        Next

        ' Recomputes the caption column width now that the item count is known, because the scroll
        ' bar estimate depends on it.
        lsvParameters_Resize(Nothing, Nothing)

    End Sub
    ''' <summary>
    ''' Also called by btnCorrect with Nothing arguments. Only the first selected item is used, and
    ''' Hide keeps the instance so the caller can read ResultXParam afterwards.
    ''' </summary>
    Private Sub lsvParameters_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvParameters.DoubleClick
        If Me.lsvParameters.SelectedItems IsNot Nothing Then
            If Me.lsvParameters.SelectedItems.Count = 0 Then
                Return
            End If

            mResultXParam = CType(Me.lsvParameters.SelectedItems(0).Tag, String)
            Me.DialogResult = DialogResult.OK
            Me.Hide()
        End If
    End Sub
    Private Sub btnIgnore_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIgnore.Click
        mResultXParam = String.Empty
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub btnCorrect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCorrect.Click
        lsvParameters_DoubleClick(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Gives the caption column the width left over after the other two columns. Each row is
    ''' estimated at font height plus 5 pixels: with a 13-pixel font and 10 items that is 180, so a
    ''' list 150 high and 400 wide loses 19 pixels to the scroll bar, and with columns of 100 and 80
    ''' the caption gets 201.
    ''' </summary>
    Private Sub lsvParameters_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvParameters.Resize
        Dim i As Integer = Me.lsvParameters.Width
        Dim s As Double = 5.0
        If ((Me.lsvParameters.Font.Height + s) * Me.lsvParameters.Items.Count) > Me.lsvParameters.Height Then
            'assume that the scollbar is visible
            i = i - 19
        End If

        i = i - Me.lcoParameter.Width
        i = i - Me.lcoQual.Width

        Me.lcoCaption.Width = i
    End Sub

    ''' <summary>
    ''' SubItems(0) is the token itself, 1 the caption, 2 the percentage and 3 the description,
    ''' matching the constructor's add order.
    ''' </summary>
    Private Sub lsvParameters_SelectedIndexChanged(ByVal sender As System.Object, ByVal eargs As System.EventArgs) Handles lsvParameters.SelectedIndexChanged
        If Me.lsvParameters.SelectedItems Is Nothing OrElse Me.lsvParameters.SelectedItems.Count <> 1 Then
            btnHelp.Enabled = False
            mSelToken = ""
            Return
        End If

        Dim selectedItem As TokenListViewItem = CType(Me.lsvParameters.SelectedItems(0), TokenListViewItem)

        Me.txtObjectInfo.Text = selectedItem.SubItems(1).Text + " [" + selectedItem.Text + "]"
        Me.txtObjectLongText.Text = selectedItem.SubItems(3).Text
        ' Parameter names get no ImageIndex and keep -1, so the range check clears the logo for
        ' them.
        If selectedItem.ImageIndex > -1 AndAlso selectedItem.ImageIndex < selectedItem.ImageList.Images.Count Then
            Me.pctObjectLogo.Image = selectedItem.ImageList.Images(selectedItem.ImageIndex)
        Else
            Me.pctObjectLogo.Image = Nothing
        End If


        Dim token As String = CType(selectedItem.Tag, String)
        ' The type comes from the full X-token here, while the constructor reads it from the
        ' stripped token.
        Dim type As WADsTokenSearch.EnumTokenType = WADsTokenSearch.getTokenTypeFromXToken(token)
        Select Case type
            Case WADsTokenSearch.EnumTokenType.COMMANDTYPE
                Me.btnHelp.Enabled = True
            Case WADsTokenSearch.EnumTokenType.DPTYPE
                Me.btnHelp.Enabled = True
            Case WADsTokenSearch.EnumTokenType.ITEMTYPE
                Me.btnHelp.Enabled = True
            Case WADsTokenSearch.EnumTokenType.KEYWORD
                Me.btnHelp.Enabled = False
                Return
            Case WADsTokenSearch.EnumTokenType.PARAMETERNAME
                Me.btnHelp.Enabled = True
        End Select

        mSelToken = token
    End Sub

    ''' <summary>
    ''' Strips the X-token to the plain token before launching help. Parameter names use the
    ''' parameter help service, the other documented types use the object service, and keywords open
    ''' nothing.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As Object, ByVal ex As System.EventArgs) Handles btnHelp.Click
        If Me.lsvParameters.SelectedItems IsNot Nothing Then
            If Me.lsvParameters.SelectedItems.Count = 0 Then
                Return
            End If

            Dim token As String = CType(Me.lsvParameters.SelectedItems(0).Tag, String)
            Dim type As WADsTokenSearch.EnumTokenType = WADsTokenSearch.getTokenTypeFromXToken(token)
            token = WADsTokenSearch.getTokenFromXToken(token)

            Select Case type
                Case WADsTokenSearch.EnumTokenType.COMMANDTYPE
                    WADBackendServices.LaunchBIDocu(token, WADBackendServices.EnumHelpServiceType.DocumentedObjects)
                Case WADsTokenSearch.EnumTokenType.DPTYPE
                    WADBackendServices.LaunchBIDocu(token, WADBackendServices.EnumHelpServiceType.DocumentedObjects)
                Case WADsTokenSearch.EnumTokenType.ITEMTYPE
                    WADBackendServices.LaunchBIDocu(token, WADBackendServices.EnumHelpServiceType.DocumentedObjects)
                Case WADsTokenSearch.EnumTokenType.KEYWORD
                    Return
                Case WADsTokenSearch.EnumTokenType.PARAMETERNAME
                    WADBackendServices.LaunchBIDocu(token, WADBackendServices.EnumHelpServiceType.DocumentedParameters)
            End Select

        End If
    End Sub

    ''' <summary>
    ''' The caption and description caches are shared by every item and every dialog, and Reset
    ''' never clears them, so each token is looked up once per process.
    ''' </summary>
    Friend Class TokenListViewItem
        Inherits ListViewItem

        Private Shared sHshQuality As New Hashtable
        Private Shared sHshCaptionTexts As New Hashtable
        Private Shared sHshDescriptionTexts As New Hashtable

        Friend Shared Sub Reset()
            sHshQuality = New Hashtable
        End Sub

        Friend Sub New(ByVal iXToken As String, ByVal iWeight As Double)
            Dim lCaptionText As String
            Dim lDescriptionText As String

            ' Text shows the plain token while Tag keeps the full X-token, which is what the
            ' dialog hands back.
            Dim lToken As String = WADsTokenSearch.getTokenFromXToken(iXToken)

            MyBase.Text = lToken

            Dim enumTokenType As WADsTokenSearch.EnumTokenType = WADsTokenSearch.getTokenTypeFromToken(Text)

            Me.Tag = iXToken


            'always set icon according to type of Object
            Select Case enumTokenType
                Case WADsTokenSearch.EnumTokenType.COMMANDTYPE
                    Me.ImageIndex = IconIndex_bicommand
                Case WADsTokenSearch.EnumTokenType.DPTYPE
                    Me.ImageIndex = IconIndex_bidata_provider
                Case WADsTokenSearch.EnumTokenType.ITEMTYPE
                    Me.ImageIndex = IconIndex_biitem
                Case WADsTokenSearch.EnumTokenType.KEYWORD
                    Me.ImageIndex = IconIndex_bikeyword
                Case WADsTokenSearch.EnumTokenType.PARAMETERNAME
            End Select


            ' Both caches are filled together, so a cached caption always has a cached
            ' description.
            If sHshCaptionTexts.ContainsKey(lToken) Then
                lCaptionText = sHshCaptionTexts.Item(lToken)
                lDescriptionText = sHshDescriptionTexts.Item(lToken)
            Else
                Select Case enumTokenType
                    Case WADsTokenSearch.EnumTokenType.COMMANDTYPE, WADsTokenSearch.EnumTokenType.ITEMTYPE, WADsTokenSearch.EnumTokenType.DPTYPE
                        Dim lEntry As MItemEntry = getMItem(lToken.ToUpper)
                        lCaptionText = lEntry.Caption
                        lDescriptionText = lEntry.Description

                    Case WADsTokenSearch.EnumTokenType.KEYWORD
                        Dim lEntry As MItemEntry = getNonMItem(lToken.ToUpper)
                        lCaptionText = lEntry.Caption
                        lDescriptionText = lEntry.Description

                    Case WADsTokenSearch.EnumTokenType.PARAMETERNAME
                        Dim lEntry As ParamEntry = getParameter(lToken.ToUpper)
                        lCaptionText = lEntry.Caption
                        lDescriptionText = lEntry.Description
                End Select
                ' If no Case matched, the texts stay Nothing, which VB treats as equal to
                ' String.Empty, so they also fall back to the token.
                If lCaptionText = String.Empty Then
                    lCaptionText = lToken
                End If
                If lDescriptionText = String.Empty Then
                    lDescriptionText = lToken
                End If

                sHshCaptionTexts.Add(lToken, lCaptionText)
                sHshDescriptionTexts.Add(lToken, lDescriptionText)
            End If

            ' Distinct qualities are keyed by their string form, so 85 and 85.0 count once.
            If Not sHshQuality.Contains(iWeight.ToString) Then
                sHshQuality.Add(iWeight.ToString, iWeight)
            End If

            ' The colour reflects how many distinct qualities have been seen so far, not the
            ' item's own quality. For qualities 90, 80, 90 the third item is LightYellow like the
            ' second, and from the fifth distinct quality on, items keep the default colour.
            Select Case sHshQuality.Count
                Case 1
                    Me.BackColor = Color.Honeydew
                Case 3
                    Me.BackColor = Color.Azure
                Case 2
                    Me.BackColor = Color.LightYellow
                Case 4
                    Me.BackColor = Color.LavenderBlush
            End Select

            ' The add order fixes the subitem indexes read in lsvParameters_SelectedIndexChanged.
            MyBase.SubItems.Add(New ListViewItem.ListViewSubItem(Me, lCaptionText))
            ' Goes through the string form, so a quality of 85.0 formats as "85" and the column
            ' shows "85%".
            Dim lWeightInt As Integer = CInt(iWeight.ToString)
            MyBase.SubItems.Add(New ListViewItem.ListViewSubItem(Me, CStr(lWeightInt) + "%"))
            MyBase.SubItems.Add(New ListViewItem.ListViewSubItem(Me, lDescriptionText))

        End Sub


    End Class

End Class
