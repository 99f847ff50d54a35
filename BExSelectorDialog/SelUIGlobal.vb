' Holds shared helpers for the selector UI. DisplayText formats a key/text pair for a list entry
' according to the display mode. GetImageIndexFromSelType picks an image index for a selection
' item from its selection type and exclusion flag, and for single values also from its operator
' type. Text returns its default text unchanged.
Option Strict On
Option Explicit On 
Imports dramevel.bi.et.selector.api

Friend Class SelUIGlobal

  ''' <summary>
  ''' format values for the list box according to the settings.
  ''' </summary>
  ''' <remarks>
  ''' Textkey, keytext... might be changed to SAP standard later, we only use it in the selector or the BEx compatible way?
  ''' </remarks>
  Shared Function DisplayText(ByVal pKey As String, ByVal pText As String, ByVal pDisplayMode As SelUIDisplayMode) As String
    ' Example with key "1000" and text "Sales": Default and Text give "Sales", Key gives "[1000]",
    ' TextKey gives "Sales [1000]", KeyText gives "[1000] Sales".
    Select Case pDisplayMode
      Case SelUIDisplayMode.Default, SelUIDisplayMode.Text
        Return DisplayTextOnly(pText)
      Case SelUIDisplayMode.Key
        Return DisplayKeyOnly(pKey)
      Case SelUIDisplayMode.TextKey
        Return DisplayTextKey(pText, pKey)
      Case SelUIDisplayMode.KeyText
        Return DisplayKeyText(pKey, pText)
      ' Any other mode value yields an empty string rather than an exception.
      Case Else
        Return ""
    End Select
  End Function

  Shared Private Function DisplayTextOnly(ByVal pText As String) As String
    Return pText
  End Function

  Shared Private Function DisplayKeyOnly(ByVal pKey As String) As String
    Return "[" & pKey & "]"
  End Function

  Shared Private Function DisplayKeyText(ByVal pKey As String, ByVal pText As String) As String
    Return "[" & pKey & "] " & pText
  End Function

  Shared Private Function DisplayTextKey(ByVal pText As String, ByVal pKey As String) As String
    Return pText & " [" & pKey & "]"
  End Function

  Shared Private Sub DebugMessage(ByVal pMsg As String)
    MsgBox(pMsg)
  End Sub

  Public Shared OperatorImageList As System.Windows.Forms.ImageList

  Shared Function Text(ByVal pDefaultText As String) As String
    Return pDefaultText
  End Function

  Shared Function GetImageIndexFromSelType(ByVal pSelItem As ISelUISelectionItem) As Integer
    ' Example: an included FixValue with operator GT returns 96, an included FixValue with any
    ' unlisted operator returns 94, and the same item excluded returns 93.
    Select Case pSelItem.SelectionType
      Case SelUISelectionType.FixParentNode
        ' Parent and leaf fixed nodes share one pair: 89 when excluded, 90 when included.
        If pSelItem.IsExcluded Then
          Return 89
        Else
          Return 90
        End If
      Case SelUISelectionType.FixLeafNode
        If pSelItem.IsExcluded Then
          Return 89
        Else
          Return 90
        End If
      Case SelUISelectionType.FixValue
        If pSelItem.IsExcluded Then
          ' For CP, GT, LT and NP the exclusion flag does not change the index (95 to 98); only
          ' the fallback differs between 93 and 94.
          Select Case pSelItem.OperatorType
            Case SELTOperatorType.CP
              Return 95
            Case SELTOperatorType.GT
              Return 96
            Case SELTOperatorType.LT
              Return 97
            Case SELTOperatorType.NP
              Return 98
            Case Else
              Return 93
          End Select
        Else
          Select Case pSelItem.OperatorType
            Case SELTOperatorType.CP
              Return 95
            Case SELTOperatorType.GT
              Return 96
            Case SELTOperatorType.LT
              Return 97
            Case SELTOperatorType.NP
              Return 98
            Case Else
              Return 94    'default: value range
          End Select
        End If
      Case SelUISelectionType.FixValueRange
        ' Fixed ranges ignore the operator and return 85 if excluded or 86 if included.
        If pSelItem.IsExcluded Then
          Return 85
        Else
          Return 86
        End If
      Case SelUISelectionType.VariableValue
        If pSelItem.IsExcluded Then
          ' Variable values follow the same pattern: 101 to 104 for CP, GT, LT and NP either way,
          ' and a fallback of 99 when excluded or 100 when included.
          Select Case pSelItem.OperatorType
            Case SELTOperatorType.CP
              Return 101
            Case SELTOperatorType.GT
              Return 102
            Case SELTOperatorType.LT
              Return 103
            Case SELTOperatorType.NP
              Return 104
            Case Else
              Return 99
          End Select
        Else
          Select Case pSelItem.OperatorType
            Case SELTOperatorType.CP
              Return 101
            Case SELTOperatorType.GT
              Return 102
            Case SELTOperatorType.LT
              Return 103
            Case SELTOperatorType.NP
              Return 104
            Case Else
              Return 100
          End Select
        End If
      Case SelUISelectionType.VariableRange
        ' Variable ranges return 87 or 88 and variable nodes return 91 or 92, depending only on
        ' exclusion.
        If pSelItem.IsExcluded Then
          Return 87
        Else
          Return 88
        End If
      Case SelUISelectionType.VariableNode
        If pSelItem.IsExcluded Then
          Return 91
        Else
          Return 92
        End If
      Case SelUISelectionType.Compound
        ' Compound items return 254 whatever their exclusion flag or operator.
        Return 254
      Case Else
        ' Any selection type not listed above gets 41.
        Return 41
    End Select
  End Function

End Class
