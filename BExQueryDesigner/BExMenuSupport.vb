Imports Syncfusion.Windows.Forms.Tools.XPMenus
Imports Microsoft.VisualBasic

''' <summary>
''' Assigns each visible menu entry a mnemonic unique among its siblings, preferring earlier
''' characters of its text.
''' </summary>
Friend Class BExMenuSupport
    Private Const cAllowed As String = "abcdefghijklmnopqrstuvwxyz123456789"

    Public Sub New()

    End Sub

    'This method creates unique menu entries
    Public Shared Overloads Sub CreateMnemonic(ByVal iBarManager As MainFrameBarManager)
        ' Only the main menu bar's own entries are handled here.
        Call CreateMnemonic(iBarManager.MainMenuBar.Items)
    End Sub

    'This method creates unique menu entries
    Public Shared Overloads Sub CreateMnemonic(ByVal iParantBar As ParentBarItem)
        Dim iBarItem As BarItem

        Call CreateMnemonic(iParantBar.Items)

        ' Only direct sub-menus are processed; deeper levels are not visited.
        For Each iBarItem In iParantBar.Items
            If TypeOf iBarItem Is ParentBarItem Then
                Call CreateMnemonic(CType(iBarItem, ParentBarItem).Items)
            End If
        Next
    End Sub

    'This method collects forbidden character for mnemonic 
    Private Shared Sub GetForbiddenChars(ByVal iChars As Hashtable)
        iChars.Add(" "c, Nothing)
        iChars.Add("-"c, Nothing)
        iChars.Add("."c, Nothing)
        iChars.Add(","c, Nothing)
        iChars.Add("["c, Nothing)
        iChars.Add("]"c, Nothing)
        iChars.Add("("c, Nothing)
        iChars.Add(")"c, Nothing)
        iChars.Add("{"c, Nothing)
        iChars.Add("}"c, Nothing)
        iChars.Add("<"c, Nothing)
        iChars.Add(">"c, Nothing)
        iChars.Add("#"c, Nothing)
    End Sub

    'This method checks if character is allowed for mnemonic
    Private Shared Function IsAllowedChar(ByVal iChar As Char) As Boolean
        ' Only lowercase ASCII letters and 1 to 9 qualify; letters are lowered before the
        ' check.
        Return cAllowed.Contains(CStr(iChar))
    End Function

    'This method creates unique menu entries
    Private Shared Overloads Sub CreateMnemonic(ByVal iItems As ArrayList)
        ' Round n tries character n of each entry still without a mnemonic, so "Save" and
        ' "Search" become "&Save" and "S&earch".
        Dim lChar As Char
        Dim lNewItems As ArrayList
        Dim lLevel As Integer
        Dim lBarItem As BarItem
        Dim lItems As New ArrayList
        Dim lText As String
        Dim lCharactersInUse As New Hashtable

        Call GetForbiddenChars(lCharactersInUse)
        lItems = iItems

        lLevel = 0
        While lItems.Count > 0
            lNewItems = New ArrayList()
            For Each lBarItem In lItems
                If lBarItem.Visible Then
                    ' Existing ampersands are removed and written back, even for entries that
                    ' end up without a mnemonic.
                    lText = lBarItem.Text.Replace("&", "")
                    lBarItem.Text = lText
                    ' Entries shorter than the current round drop out without a mnemonic,
                    ' which lets the loop end.
                    If lText.Length > lLevel Then
                        lChar = Char.ToLower(lText.Chars(lLevel))

                        If lCharactersInUse.Contains(lChar) OrElse (Not IsAllowedChar(lChar)) Then
                            lNewItems.Add(lBarItem)
                        Else
                            lCharactersInUse.Add(lChar, lBarItem)
                            Call CreateMenuEntry(lBarItem, lLevel)
                        End If
                    End If
                End If
            Next

            lItems = lNewItems
            lLevel = lLevel + 1
        End While

        lCharactersInUse.Clear()
    End Sub

    'This method creates unique menu entries for one specified item
    'For ribbon dmenus a special character '%/%'is allowed to place the mnemonic in teh menus
    Private Shared Sub CreateMenuEntry(ByVal iMenuItem As BarItem, ByVal lIndex As Integer)
        Dim lText As String
        Dim iposStartMarking As Integer
        Dim straddFirstPart As String
        Dim straddSecondPart As String

        lText = iMenuItem.Text
        ' Text from "%/%" onward is never shown; characters after the marker serve only as
        ' fallback mnemonics.
        iposStartMarking = lText.IndexOf("%/%")


        If iposStartMarking < 0 Then
            iMenuItem.Text = lText.Insert(lIndex, "&")
        Else
            'marking found
            'check whether mnemonic sign inside the marking
            If lIndex < iposStartMarking Then
                lText = lText.Substring(0, iposStartMarking)
                iMenuItem.Text = lText.Insert(lIndex, "&")
            Else
                'new for ribbon menu: add the first character into the ()
                straddFirstPart = "&" & lText.Substring(lIndex, 1)
                ' Example: "Filter%/%x" at index 9 becomes "Filter(&X)".
                straddSecondPart = "(" & straddFirstPart.ToUpper + ")"
                lText = lText.Substring(0, iposStartMarking) + straddSecondPart
                iMenuItem.Text = lText
            End If
        End If
    End Sub
End Class
