' Assigns keyboard mnemonics to menu items by inserting an ampersand before one letter of each
' visible item's text, keeping letters unique among siblings; the public overloads only choose
' which item lists to process.
Option Strict On

Imports Syncfusion.Windows.Forms.Tools
Imports Syncfusion.Windows.Forms.Tools.XPMenus
Imports System.Collections

Public Class BExMenuSupport
	Public Sub New()
	End Sub

	Public Shared Sub CreateMnemonic(ByVal iBarManager As MainFrameBarManager)
		CreateMnemonic(iBarManager.MainMenuBar.Items)
	End Sub
	Public Shared Sub CreateMnemonic(ByVal iParantBar As ParentBarItem)
		CreateMnemonic(iParantBar.Items)
		For Each lBar As BarItem In iParantBar.Items
			If TypeOf lBar Is ParentBarItem Then
				CreateMnemonic(CType(lBar, ParentBarItem).Items)
			End If
		Next
	End Sub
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
	End Sub

	''' <summary>
	''' Works in rounds by position: each round tries letter lN of the remaining visible items and
	''' sends collisions to the next round, whether the letter is already used (case-insensitive) or
	''' is a separator or bracket. Example: "Save","Send" gives "&amp;Save", then "Send" retries at
	''' position 1 and becomes "S&amp;end". Items that run out of letters lose all their ampersands;
	''' hidden items are left untouched.
	''' </summary>
	Private Shared Sub CreateMnemonic(ByVal iItems As ArrayList)
		Dim lC As Char
		Dim lVisibleItems As ArrayList
		Dim lItem As BarItem
		Dim lSubstitutes As New ArrayList
		Dim lText As String
		Dim lForbiddenChars As New Hashtable
		GetForbiddenChars(lForbiddenChars)

		lSubstitutes = iItems
		Dim lN As Integer = 0
		While lSubstitutes.Count > 0
			lVisibleItems = New ArrayList
			For Each lItem In lSubstitutes
				If lItem.Visible = True Then
					'clear
					lText = lItem.Text.Replace("&", "")
					lItem.Text = lText
					If lText.Length > lN Then
						lC = Char.ToLower(lText.Chars(lN))
						If lForbiddenChars.Contains(lC) = True Then
							'substitute
							lVisibleItems.Add(lItem)
						Else
							'create new mnemonic
							lForbiddenChars.Add(lC, lItem)
							lItem.Text = lText.Insert(lN, "&")
						End If
					End If
				End If
			Next
			lSubstitutes = lVisibleItems
			lN += 1
		End While
		lForbiddenChars.Clear()
	End Sub

End Class
