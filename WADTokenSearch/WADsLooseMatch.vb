' Scores how closely a search token matches each space-separated word of a token list, using
' overlapping character n-grams. GetBestApproximation hands off to FuzzyMatching. FuzzyMatching
' normalizes both strings with PrepareTheString and runs NGramMatch twice (trigrams, then 5-grams
' or bigrams), filling one shared table of character positions. hshPositionToHshWords and
' Countword fold those positions into word indices, and GetWord reads the matching words back from
' the original text. Words come back in descending weight order, each with a weight from 0 to
' 1000, and all state lives in locals and ByRef outputs, so one call does not affect another.
Option Strict Off
Option Explicit On

Imports System.Text
Imports System.IO
Imports dramevel.bi.et.common.appl

Friend Class WADsLooseMatch

    Friend Const MaxParLen As Integer = 30000

    ''' <summary>
    ''' Fills cResultTokens with words of iValidtokens, ordered by falling similarity to iToken, and
    ''' fills cResultWeights with each word's 0..1000 weight. When the normalized list is 29998
    ''' characters or longer, both outputs are left as the caller passed them.
    ''' </summary>
    Friend Shared Sub GetBestApproximation( _
            ByVal iToken As String, ByVal iValidtokens As String, _
            ByRef cResultTokens As ArrayList, ByRef cResultWeights As Hashtable)
        Dim aThreshhold As Integer = 600
        FuzzyMatching(iValidtokens, iToken, aThreshhold, cResultTokens, cResultWeights)
    End Sub

    ''' <summary>
    ''' Writes a lower-cased copy of OriginStr into ConvStr and returns its length. Each character
    ''' is replaced by exactly one character, so positions in the result line up with positions in
    ''' the source; '%' and '_' survive, anything below '0' becomes a space, and a few character
    ''' codes are remapped.
    ''' </summary>
    Private Shared Function PrepareTheString(ByRef ConvStr As String, ByVal OriginStr As String) As Integer

        Dim TempChar As Char
        Dim tr As New StringWriter(New StringBuilder())
        For i As Integer = 0 To OriginStr.Length - 1
            TempChar = OriginStr.Chars(i)
            TempChar = Char.ToLower(TempChar)

            ' '%' sorts below '0', so it has to be caught before the blanking test, or the token
            ' delimiters would turn into spaces.
            If CStr(TempChar) = "%" Then
                TempChar = "%"
            Else
                If TempChar = "_" Then
                    TempChar = "_"
                Else
                    If TempChar < "0"c Then
                        TempChar = " "c
                    Else
                        Select Case AscW(TempChar)
                            ' Äöü
                            Case 196 : TempChar = "ä"
                            Case 214 : TempChar = "ö"
                            Case 220 : TempChar = "ü"

                            ' Für 8-bit-Code
                            Case &H8E : TempChar = ChrW(&H84)
                            Case &H99 : TempChar = ChrW(&H94)
                            Case &H9A : TempChar = ChrW(&H81)
                        End Select

                        ' These marks lie above '0', so the below-'0' test misses them and they
                        ' are blanked here instead.
                        Select Case TempChar
                            Case ":"c, ";"c, "<"c, "="c, ">"c, "?"c, "["c, "]"c
                                TempChar = " "c
                        End Select
                    End If
                End If
            End If
            tr.Write(TempChar)
        Next

        ConvStr = tr.GetStringBuilder().ToString

        PrepareTheString = ConvStr.Length

    End Function

    ''' <summary>
    ''' Slides a window of NGramLen characters over the first SearchStrLen characters of SearchStr.
    ''' Each window that is looked up adds NGramLen to MaxMatch, and each window found in TextPara
    ''' adds NGramLen to hshPosition at every start index where it occurs. The return counts each
    ''' found window once, times NGramLen; for example "%ab%" with length 3 checks "%ab" and "ab%",
    ''' so MaxMatch is 6 and a full hit returns 6.
    ''' </summary>
    Private Shared Function NGramMatch(ByVal TextPara As String, _
                                       ByVal SearchStr As String, _
                                       ByVal SearchStrLen As Integer, _
                                       ByVal NGramLen As Integer, _
                                       ByRef MaxMatch As Integer, _
                                        ByVal hshPosition As Hashtable) As Integer

        ' NGramLen must not exceed the eight spaces here, or Substring throws.
        Dim NGram As String = "        "
        NGram = NGram.Substring(0, NGramLen)
        Dim i As Integer
        Dim MatchCount As Integer = 0
        Dim index As Integer
        MaxMatch = 0
        For i = 0 To SearchStrLen - NGramLen
            NGram = SearchStr.Substring(i, NGramLen)
            ' A window whose next-to-last character is a space, while its first is not, is left
            ' out of MaxMatch, and the index moves NGramLen-3 further on top of the loop step.
            ' With length 2 both tests read the same character and can never both hold; with
            ' length 3 the jump is zero, so only that one window is skipped.
            If NGram.Chars(NGramLen - 2) = " "c AndAlso NGram.Chars(0) <> " "c Then
                'skip the rest of the pieces with " a" a...ab " ab
                i = i + NGramLen - 3
            Else
                MaxMatch = MaxMatch + NGramLen
                If TextPara.IndexOf(NGram) > -1 Then
                    MatchCount = MatchCount + 1
                    index = TextPara.IndexOf(NGram)
                    ' Every occurrence is recorded, not just the first, so each word containing
                    ' the window gets credit.
                    While index > -1
                        AddHash(hshPosition, index, NGramLen)
                        index = TextPara.IndexOf(NGram, index + 1)
                    End While
                End If
            End If

        Next

        NGramMatch = MatchCount * NGramLen

    End Function

    ''' <summary>
    ''' Adds iWeight to any existing value instead of overwriting, so several n-grams hitting the
    ''' same position or word accumulate.
    ''' </summary>
    Private Shared Sub AddHash(ByVal iHash As Hashtable, ByVal iPos As Integer, ByVal iWeight As Integer)
        If iHash.ContainsKey(iPos) Then
            iHash(iPos) = CInt(iHash(iPos)) + iWeight
        Else
            iHash(iPos) = iWeight
        End If
    End Sub

    ''' <summary>
    ''' Returns 1 without touching the outputs when the normalized list is too long; otherwise it
    ''' returns 0 after filling both outputs.
    ''' </summary>
    Private Shared Function FuzzyMatching(ByVal iValidTokens As String, _
                                    ByVal SearchStr As String, _
                                    ByVal Threshold As Integer, _
                                    ByRef cResultMatches As ArrayList, _
                                    ByRef cResultWeights As Hashtable) As Integer
        Dim BestMatchPerCent As Double
        Dim TextStr As String
        Dim NGramMatchCount3 As Integer
        Dim MaxMatch3 As Integer
        Dim NGramMatchCount5 As Integer
        Dim MaxMatch5 As Integer
        Dim SearchStrLen As Integer
        Dim NGramLen3, NGramLen5 As Integer
        Dim TempMatch As Double

        Dim cResultBestString As String = " "
        Dim sResultLen As Integer

        ' SearchStr is normalized in place, and its length picks the second n-gram size: under 7
        ' characters it uses 2-grams so short tokens still yield windows, otherwise 5-grams.
        SearchStrLen = PrepareTheString(SearchStr, SearchStr)
        NGramLen3 = 3
        NGramLen5 = CInt(IIf(SearchStrLen < 7, 2, 5))

        BestMatchPerCent = 0
        TextStr = iValidTokens

        sResultLen = PrepareTheString(cResultBestString, TextStr)
        ' Both the normalized and the original list get the same leading space. Because
        ' normalization maps characters one to one, a position found in the normalized text also
        ' points into the original, and Countword and GetWord then count the same words.
        cResultBestString = " " & cResultBestString
        Dim cOriginalString As String = " " & TextStr
        ' Shared by both NGramMatch passes, so trigram credit and longer-gram credit add up per
        ' position.
        Dim hshPositionsToken As New Hashtable
        If sResultLen < 29998 Then

            NGramMatchCount3 = NGramMatch(cResultBestString, _
              SearchStr, SearchStrLen, NGramLen3, MaxMatch3, hshPositionsToken)

            NGramMatchCount5 = NGramMatch(cResultBestString, _
              SearchStr, SearchStrLen, NGramLen5, MaxMatch5, hshPositionsToken)

            TempMatch = 1000 * (NGramMatchCount3 + NGramMatchCount5) / (MaxMatch3 + MaxMatch5)

            If TempMatch > BestMatchPerCent Then BestMatchPerCent = TempMatch

        Else
            ' Text too long
            If Log.TraceLevel = Log.Level.Assert Then
                Log.Debug.Fail("END OF STORY", "")
            End If
            Return 1
        End If
        ' Turns character positions into 1-based word indices and sums the weights of all n-grams
        ' that start inside the same word.
        Dim cResultHshNGramEnd As Hashtable = hshPositionToHshWords(cOriginalString, hshPositionsToken)
        Dim AlPositionsBack As New ArrayList(cResultHshNGramEnd.Values)

        ' Sorting ascending and then reversing gives descending weights, so words enter
        ' cResultMatches best first.
        AlPositionsBack.Sort()
        AlPositionsBack.Reverse()
        cResultWeights = New Hashtable(AlPositionsBack.Count)
        cResultMatches = New ArrayList(AlPositionsBack.Count)
        Dim lastPos As Integer = -1
        Dim ipos As Integer
        For Each i As Integer In AlPositionsBack
            If i <> lastPos Then
                For Each ipos In New ArrayList(cResultHshNGramEnd.Keys)

                    If CInt(cResultHshNGramEnd(ipos)) = i Then
                        ' The word's summed credit is measured against the largest possible credit
                        ' and capped at 1000, since repeated n-grams in one word can exceed it.
                        ' Example: "%abc%" has trigrams %ab, abc, bc% (9) and bigrams %a, ab, bc,
                        ' c% (8), so the maximum is 17; an identical word in the list collects 17
                        ' and scores 1000.
                        Dim aWeight As Integer = Math.Min(i * 1000 \ (MaxMatch3 + MaxMatch5), 1000)
                        ' Words scoring 20 or less are dropped.
                        If aWeight > 20 Then
                            ' Only the first appearance of a word text is kept; the assertion
                            ' expects any repeat to carry the same weight.
                            If cResultWeights.ContainsKey(GetWord(cOriginalString, ipos)) = False Then
                                cResultMatches.Add(GetWord(cOriginalString, ipos))
                                cResultWeights.Add(GetWord(cOriginalString, ipos), aWeight)
                            Else
                                Log.Debug.Assert(CInt(cResultWeights(GetWord(cOriginalString, ipos))) = aWeight, "No information provided", "")
                            End If
                        End If
                    End If
                Next
            End If
        Next

        Return 0

    End Function
    ''' <summary>
    ''' Returns the ipos-th space-separated piece, counting from 1 as Countword does; because of the
    ''' leading space, piece 1 is the first real word.
    ''' </summary>
    Private Shared Function GetWord(ByVal iStr As String, ByVal ipos As Integer) As String
        Return iStr.Split(New Char() {" "c})(ipos - 1)
    End Function
    Private Shared Function hshPositionToHshWords(ByVal str As String, ByVal hshposition As Hashtable) As Hashtable
        Dim i As Integer
        Dim cResultHsh As New Hashtable
        Dim pos As Integer
        For Each i In hshposition.Keys
            pos = Countword(str, i)
            AddHash(cResultHsh, pos, CInt(hshposition(i)))
        Next
        Return cResultHsh
    End Function

    ''' <summary>
    ''' Counts the space-separated pieces in the first lk characters, which equals the 1-based index
    ''' of the word holding position lk. Example: in " %a% %b%", position 5 gives the prefix " %a%
    ''' ", which has three pieces, and GetWord with 3 returns "%b%".
    ''' </summary>
    Private Shared Function Countword(ByVal str As String, ByVal lk As Integer) As Integer

        Dim cStrList() As String = str.Substring(0, lk).Split(" "c)
        Return cStrList.Length

    End Function

End Class
