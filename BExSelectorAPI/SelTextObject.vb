Imports System.Collections

''' <summary>
''' SelTextObject
''' </summary>
Public Class SelTextObject
  Private pShortText As String
  Private pMediumText As String
  Private pLongText As String
  Private pSupportedTexts As IList
  ''' <summary>
  ''' The Exist flags are stored independently of the texts. Setting a text never changes them,
  ''' and GetLongestAvailableText does not read them.
  ''' </summary>
  Private pShortTextExist As Boolean
  Private pMediumTextExist As Boolean
  Private pLongTextExist As Boolean

  Public Property ShortText() As String
    Get
      Return pShortText
    End Get
    Set(ByVal value As String)
      pShortText = value
    End Set
  End Property

  Public Property MediumText() As String
    Get
      Return pMediumText
    End Get
    Set(ByVal value As String)
      pMediumText = value
    End Set
  End Property

  Public Property LongText() As String
    Get
      Return pLongText
    End Get
    Set(ByVal value As String)
      pLongText = value
    End Set
  End Property

  Public Property ShortTextExist() As Boolean
    Get
      Return pShortTextExist
    End Get
    Set(ByVal value As Boolean)
      pShortTextExist = value
    End Set
  End Property

  Public Property MediumTextExist() As Boolean
    Get
      Return pMediumTextExist
    End Get
    Set(ByVal value As Boolean)
      pMediumTextExist = value
    End Set
  End Property

  Public Property LongTextExist() As Boolean
    Get
      Return pLongTextExist
    End Get
    Set(ByVal value As Boolean)
      pLongTextExist = value
    End Set
  End Property

  Public Sub New()
    pSupportedTexts = New ArrayList
  End Sub

  ''' <summary>
  ''' The long text is shown in the first column of ColDgSelection. If it is empty, the medium text is taken instead. If this is also empty, the short text is used.
  ''' </summary>
  ''' <returns>The longest selected available text
  ''' </returns>
  ''' <remarks>The long text is shown in the first column of ColDgSelection. If it is empty, the medium text is taken instead. If this is also empty, the short text is used.</remarks>
  Friend Function GetLongestAvailableText() As String
    ' Trim returns an empty string for Nothing, so a missing text falls through like a blank
    ' one. The text returned is the untrimmed original. Example: LongText "  " and MediumText
    ' "Sales" give "Sales".
    If Trim(LongText).Length > 0 Then
      Return LongText
    ElseIf Trim(MediumText).Length > 0 Then
      Return MediumText
    Else
      ' ShortText is returned as it is, even when it is Nothing or blank, so callers can receive
      ' either.
      Return ShortText
    End If
  End Function
End Class


''' <summary>
''' Reference to sign object
''' </summary>
''' <remarks>Only used for display purpose in SelObject network</remarks>
Class SelSign

  Private pDisplayText As String

  ''' <summary>
  ''' Property for display text
  ''' </summary>
  Public Property DisplayText() As String
    Get
      Return pDisplayText
    End Get
    Set(ByVal value As String)
      pDisplayText = value
    End Set
  End Property
End Class
