' Turns free text into a date selection with an optional lower and upper bound, and formats it
' back in the same notation. CreateFromString tries three forms in order: a closed range, an open
' bound written with "<=" or ">=", and a single date. The first form that matches fills the two
' OSDateValue endpoints. Input that matches none of them, or that has an unparseable date, ends in
' OSSyntaxException. ToString rebuilds the text from the endpoints, and IsEqual compares two
' selections by that text.
Option Strict On
Option Explicit On

Imports System.Exception

''' <summary>
''' Thrown for any input that cannot be read as a date selection; the parsing helpers wrap all
''' lower-level conversion errors into it.
''' </summary>
Class OSSyntaxException
    Inherits Exception

End Class


Class OSDateSelection
    ''' <summary>
    ''' Both endpoints exist for the object's whole life and are only exposed read-only, so callers
    ''' change their values rather than replacing them.
    ''' </summary>
    Private mDateFrom As New OSDateValue
    Private mDateTo As New OSDateValue

    Public Shared Function CreateFromString(ByVal piString As String) As OSDateSelection
        Dim loDateSel As New OSDateSelection

        ' An empty or blank string gives a selection with both endpoints left as created.
        piString = piString.Trim
        If piString = "" Then
            Return loDateSel
        End If
        Dim doDateFrom As DateTime
        Dim doDateTo As DateTime
        Dim doDate As DateTime
        Dim dbDateIsTo As Boolean
        Try
            ' The order matters: a closed range is tried first, so any input with a dash is
            ' treated as a range before the other forms are checked.
            If ParseClosedInterval(piString, doDateFrom, doDateTo) Then
                With loDateSel
                    .DateFrom.Value = doDateFrom
                    .DateTo.Value = doDateTo
                End With
            Else
                If ParseOpenInterval(piString, doDate, dbDateIsTo) Then
                    With loDateSel
                        If dbDateIsTo Then
                            .DateTo.Value = doDate
                        Else
                            .DateFrom.Value = doDate
                        End If
                    End With
                Else
                    ' A single date becomes a one-day range, with both endpoints set to the same
                    ' value.
                    If ParseSingleDate(piString, doDate) Then
                        With loDateSel
                            .DateFrom.Value = doDate
                            .DateTo.Value = doDate
                        End With
                    Else
                        Throw New OSSyntaxException
                    End If
                End If
            End If
        Catch e As OSSyntaxException
            Throw e
        End Try

        Return loDateSel
    End Function

    ''' <summary>
    ''' Returns False only when no range separator is found, which lets the caller try the other
    ''' forms; a separator with a bad date on either side throws instead.
    ''' </summary>
    Private Shared Function ParseClosedInterval(ByVal piString As String, ByRef poDateFrom As DateTime, _
                                                ByRef poDateTo As DateTime) As Boolean
        Dim li As Integer
        Dim lsDateFrom As String
        Dim lsDateTo As String
        With piString
            ' A single "-" makes the input a closed range, so a lone date must not contain exactly one.
            li = .IndexOf("-"c)
            If li < 0 Then
                Return False
            End If
            If li = .LastIndexOf("-") Then
                lsDateFrom = piString.Substring(0, li).Trim
                lsDateTo = piString.Substring(li + 1).Trim
            Else
                li = .IndexOf(" - ")
                If li < 0 Then
                    Return False
                End If
                lsDateFrom = piString.Substring(0, li).Trim
                lsDateTo = piString.Substring(li + 3).Trim
            End If
        End With
        Try
            ' The return values are ignored, because ParseSingleDate either returns True or
            ' throws.
            ParseSingleDate(lsDateFrom, poDateFrom)
            ParseSingleDate(lsDateTo, poDateTo)
        Catch e As Exception
            Throw New OSSyntaxException
        End Try
        Return True
    End Function


    Private Shared Function ParseOpenInterval(ByVal piString As String, ByRef poDate As DateTime, _
                                               ByRef poDateIsTo As Boolean) As Boolean
        Dim li As Integer
        Dim lsDate As String

        With piString
            li = .IndexOf("<=")
            ' The operator must lead the string; "<=" or ">=" found anywhere later is a syntax
            ' error rather than a fall-through.
            If li = 0 Then
                lsDate = .Substring(2).Trim
                Try
                    ParseSingleDate(lsDate, poDate)
                Catch e As Exception
                    Throw New OSSyntaxException
                End Try
                poDateIsTo = True
                Return True
            End If
            If li > 0 Then
                Throw New OSSyntaxException
            End If
            li = .IndexOf(">=")
            If li = 0 Then
                lsDate = .Substring(2).Trim
                Try
                    ParseSingleDate(lsDate, poDate)
                Catch e As Exception
                    Throw New OSSyntaxException
                End Try
                poDateIsTo = False
                Return True
            End If
            If li > 0 Then
                Throw New OSSyntaxException
            End If
        End With
        Return False
    End Function
    Private Shared Function ParseSingleDate(ByVal piString As String, _
                                            ByRef poDate As DateTime) As Boolean
        Try
            ' Conversion follows the current culture's date rules.
            poDate = Convert.ToDateTime(piString)
        Catch e As Exception
            Throw New OSSyntaxException
        End Try
        Return True
    End Function

    Public Overrides Function ToString() As String
        If mDateFrom.IsInitial Then
            If mDateTo.IsInitial Then
                Return ""
            Else
                ' Only the endpoints that are set are written, using the same operators and spaced
                ' separator that CreateFromString accepts.
                Return "<= " & SingleDateOutputString(mDateTo.Value)
            End If
        Else
            If mDateTo.IsInitial Then
                Return ">= " & SingleDateOutputString(mDateFrom.Value)
            Else
                Return SingleDateOutputString(mDateFrom.Value) & " - " & SingleDateOutputString(mDateTo.Value)
            End If
        End If
    End Function

    Public ReadOnly Property DateFrom() As OSDateValue
        Get
            Return mDateFrom
        End Get
    End Property

    Public ReadOnly Property DateTo() As OSDateValue
        Get
            Return mDateTo
        End Get
    End Property

    Public Function IsInitial() As Boolean
        Return mDateTo.IsInitial And mDateFrom.IsInitial
    End Function

    Public ReadOnly Property IsEqual(ByVal piOther As OSDateSelection) As Boolean
        Get
            If piOther Is Nothing Then
                Return False
            End If
            ' Comparison is on the short-date text, so two selections whose dates differ only in
            ' time of day count as equal.
            Return ToString = piOther.ToString
        End Get

    End Property

    Private Function SingleDateOutputString(ByVal piDate As DateTime) As String
        Return piDate.ToShortDateString
    End Function

End Class
