' Keeps session-only, case-insensitive collections of named themes, each holding one cell style
' per style kind. BExThemes is a shared registry: Add, Delete and Theme work on a working set,
' SaveToBackend copies it into a snapshot, and LoadFromBackend replaces the working set with that
' snapshot, dropping unsaved changes. Both dictionaries hold the same BExTheme objects, so editing
' a theme's styles also changes the snapshot without saving. BExTheme creates a fresh
' BExSemanticStyle for every style kind when it is built, and BExSemanticStyle is a set of public
' fields with defaults.
Namespace Global.dramevel.bi.et.common

    ''' <summary>
    ''' The frontend's theme collection (the file list's BExThemes.dll; only the add-in calls it). The proxies
    ''' hold no server function for themes, so the collection saved to the backend is kept for the session.
    ''' </summary>
    Public NotInheritable Class BExThemes
        ''' <summary>
        ''' Working set read and edited by the dialog. Keys ignore case, so "Blue" and "BLUE" name
        ''' the same theme.
        ''' </summary>
        Private Shared ReadOnly psThemes As New Generic.Dictionary(Of String, BExTheme)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>
        ''' Not ReadOnly because SaveToBackend swaps in a new dictionary. It starts empty, so a
        ''' LoadFromBackend before any save leaves no themes.
        ''' </summary>
        Private Shared psSaved As New Generic.Dictionary(Of String, BExTheme)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>
        ''' All members are shared, so no instance is ever needed.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>The theme with the name, or Nothing.</summary>
        Public Shared Function Theme(ByVal iName As String) As BExTheme
            Dim lTheme As BExTheme = Nothing
            ' A Nothing name skips the lookup, which would throw. A miss leaves lTheme as Nothing.
            If iName IsNot Nothing Then psThemes.TryGetValue(iName, lTheme)
            Return lTheme
        End Function

        ''' <summary>The names of the themes.</summary>
        Public Shared ReadOnly Property Themes() As ICollection
            Get
                ' Returns a copy of the keys, so callers can loop over it while themes are added
                ' or deleted.
                Return New Generic.List(Of String)(psThemes.Keys)
            End Get
        End Property

        ''' <summary>Changing the backend's themes needs a connection.</summary>
        Public Shared Function Authorized() As Boolean
            Return dramevel.bi.et.Communication.CommunicationFactory.Connected
        End Function

        ''' <summary>An empty string for a usable name, else the message.</summary>
        Public Shared Function CheckName(ByVal iName As String) As String
            ' Only null or blank names are rejected, and "   " counts as blank. Length and
            ' duplicates are checked by the caller.
            If iName Is Nothing OrElse iName.Trim() = "" Then Return dramevel.bi.et.analyzer.addin.BExAddInTexts.PleaseEnterANewThemeName
            Return ""
        End Function

        Public Shared Function Add(ByVal iName As String) As BExTheme
            Dim lTheme As New BExTheme(iName)
            ' Assigning by index replaces an existing theme of the same name with one that has
            ' default styles, instead of throwing.
            psThemes(iName) = lTheme
            Return lTheme
        End Function

        Public Shared Sub Delete(ByVal iName As String)
            ' Removing a name that does not exist does nothing.
            psThemes.Remove(iName)
        End Sub

        Public Shared Sub LoadFromBackend()
            psThemes.Clear()
            For Each lTheme As BExTheme In psSaved.Values
                psThemes(lTheme.Name) = lTheme
            Next
        End Sub

        Public Shared Sub SaveToBackend()
            ' The snapshot is rebuilt from scratch, so themes deleted since the last save are gone
            ' from it too.
            psSaved = New Generic.Dictionary(Of String, BExTheme)(StringComparer.OrdinalIgnoreCase)
            For Each lTheme As BExTheme In psThemes.Values
                psSaved(lTheme.Name) = lTheme
            Next
        End Sub
    End Class

    ''' <summary>A named set of cell styles, one per BEx style.</summary>
    Public Class BExTheme
        Public Enum BExStyle
            Undefined
            AggData
            AggDataEmph
            AggItem
            ChaText
            ExcBad7
            ExcBad8
            ExcBad9
            ExcCritical4
            ExcCritical5
            ExcCritical6
            ExcGood1
            ExcGood2
            ExcGood3
            FilterDrill
            FilterItem
            FilterText
            Formats
            HeaderItem
            HeaderText
            HLevel0
            HLevel1
            HLevel2
            HLevel3
            StdData
            StdDataEmph
            StdItem
            Title
            ResDataEmph
            ResData
            UnassignedItem
        End Enum

        Private ReadOnly pName As String
        Private ReadOnly pStyles As New Generic.Dictionary(Of BExStyle, BExSemanticStyle)

        Public Sub New(ByVal iName As String)
            pName = iName
            ' Every enum value gets a style, including Undefined, so Styles finds an entry for any
            ' defined value.
            For Each lStyle As BExStyle In [Enum].GetValues(GetType(BExStyle))
                pStyles(lStyle) = New BExSemanticStyle()
            Next
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return pName
            End Get
        End Property

        Public ReadOnly Property Styles(ByVal iStyle As BExStyle) As BExSemanticStyle
            Get
                ' A value outside the enum throws KeyNotFoundException.
                Return pStyles(iStyle)
            End Get
        End Property

    End Class

    ''' <summary>A cell style of a theme: fill, font, borders, alignment and indent.</summary>
    Public Class BExSemanticStyle
        Public Enum BExBorderWeight
            Hairline
            Thin
            Medium
            Thick
        End Enum
        Public Enum BExHorizontalAlignment
            Left
            Center
            Right
        End Enum
        Public Enum BExVerticalAlignment
            Top
            Center
            Bottom
        End Enum

        ''' <summary>
        ''' All channels default to 0 until set.
        ''' </summary>
        Public Class BExColor
            Public Alpha As Byte
            Public Red As Byte
            Public Green As Byte
            Public Blue As Byte
        End Class

        Public Class BExFont
            Public FontName As String = "Arial"
            Public Size As Single = 10
            Public Bold As Boolean
            Public Italic As Boolean
            Public SubScript As Boolean
            Public SuperScript As Boolean
            Public UnderlineStyle As Integer = -4142
            Public ColorIndex As Integer
            Public ForeColor As New BExColor
        End Class

        Public Class BExBorder
            Public Red As Byte
            Public Green As Byte
            Public Blue As Byte
            Public ColorIndex As Integer
            Public Weight As BExBorderWeight = BExBorderWeight.Thin
            Public Type As Integer = -4142
        End Class

        Public BackColor As New BExColor
        Public ColorIndex As Integer
        Public Font As New BExFont
        Public LeftBorder As New BExBorder
        Public RightBorder As New BExBorder
        Public TopBorder As New BExBorder
        Public BottomBorder As New BExBorder
        Public HorizontalAlignment As BExHorizontalAlignment
        ''' <summary>
        ''' Vertical alignment defaults to Center, while horizontal alignment defaults to Left, the
        ''' enum's first member.
        ''' </summary>
        Public VerticalAlignment As BExVerticalAlignment = BExVerticalAlignment.Center
        Public Indent As Integer
    End Class

End Namespace
