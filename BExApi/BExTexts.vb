' Holds a list of BExDeSer_Text records (FS, TXT, TXTID) loaded either from serialized records or
' from RRX_TEXT table rows, and enumerates those records in load order. Each load adds to the list
' without clearing it first.
Imports dramevel.bi.et.Communication

Public Class BExTexts
    Implements System.Collections.IEnumerable


    Private pDic As System.Collections.IList

    Public ReadOnly Property Count() As Integer
        Get
            Return pDic.Count
        End Get
    End Property

    Friend Sub New()
        MyBase.New()
        pDic = New System.Collections.ArrayList
    End Sub
    Private Overloads Shared Function ConvertToDeSer(ByVal iText As RSR_XLS_RFC.RRX_TEXT) As BExDeSer_Text
        Dim pText As BExDeSer_Text

        pText.FS = iText.Fs
        pText.TXT = iText.Txt
        pText.TXTID = iText.Txtid
        Return pText

    End Function
    ''' <summary>
    ''' The records are stored as given, so enumeration yields BExDeSer_Text and not BExText.
    ''' </summary>
    Friend Overloads Sub CreateFromDeSer(ByVal iTexts() As BExDeSer_Text)
        Dim BExText As BExText
        For Each Text As BExDeSer_Text In iTexts
            BExText = New BExText(Text)
            pDic.Add(Text)
        Next Text
    End Sub
    Friend Overloads Sub CreateFromDeSerAbap(ByVal iTexts As RSR_XLS_RFC.RRX_TEXTTable)
        Dim BExText As BExText
        Dim myText As RSR_XLS_RFC.RRX_TEXT
        Dim myDeSerText As BExDeSer_Text
        ' Stores the converted record, so enumeration yields the same type as CreateFromDeSer.
        For Each myText In iTexts
            myDeSerText = ConvertToDeSer(myText)
            BExText = New BExText(myDeSerText)
            pDic.Add(myDeSerText)
        Next
    End Sub
    ''' <summary>
    ''' Enumeration follows insertion order, because the list is an ArrayList.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return pDic.GetEnumerator
    End Function

End Class
