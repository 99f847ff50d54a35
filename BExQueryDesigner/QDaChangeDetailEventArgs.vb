' Event data telling listeners which parts of a displayed element changed, held as a flag set with
' one bit for text and one for usage. Shared instances cover the common combinations, and IsShared
' tells them apart by reference. Merge combines two records without altering a shared instance, so
' the shared ones can be passed around while changes still accumulate.
Option Strict On
Option Explicit On

Friend Class QDaChangeDetailEventArgs
    Inherits QDaEventArgs

    <Flags()> _
    Private Enum QDeChangeDetails
        Text = 1
        [Using] = 2
    End Enum

    Private mChangeDetails As QDeChangeDetails


    ''' <summary>
    ''' The property setters change an instance in place, so on these shared objects a change would
    ''' be seen by every holder; Merge never modifies them.
    ''' </summary>
    Public Shared TextOnly As New QDaChangeDetailEventArgs(QDeChangeDetails.Text)
    Public Shared UsingOnly As New QDaChangeDetailEventArgs(QDeChangeDetails.Using)
    Public Shared TextAndUsing As New QDaChangeDetailEventArgs(QDeChangeDetails.Text Or QDeChangeDetails.Using)
    ''' <summary>
    ''' Refers to the same object as TextAndUsing, not to a separate instance.
    ''' </summary>
    Public Shared AllChanged As QDaChangeDetailEventArgs = TextAndUsing

    ''' <summary>
    ''' Checks identity, so an instance built with the public constructor is never shared, even when
    ''' Equals finds it equal to one of these.
    ''' </summary>
    Public Function IsShared() As Boolean
        Select Case True
            ' ReSharper disable PossibleNullReferenceException
            Case Me Is TextOnly, Me Is UsingOnly, Me Is TextAndUsing, Me Is AllChanged
                Return True
            Case Else
                Return False
        End Select
        ' ReSharper restore PossibleNullReferenceException
    End Function

    Public Overloads Overrides Function Equals(ByVal iObj As [Object]) As [Boolean]
        Return TypeOf iObj Is QDaChangeDetailEventArgs AndAlso _
               mChangeDetails = DirectCast(iObj, QDaChangeDetailEventArgs).mChangeDetails
    End Function 'Equals

    Private Sub New(ByVal iChangeDetails As QDeChangeDetails)
        mChangeDetails = iChangeDetails
    End Sub

    ''' <summary>
    ''' Starts from no flags, so New(False, False) records no change at all.
    ''' </summary>
    Public Sub New(ByVal iTextChanged As Boolean, ByVal iUsingChanged As Boolean)
        TextChanged = iTextChanged
        UsingChanged = iUsingChanged
    End Sub 'New

    ' When a shared instance is modified, the result cannot be a shared instance as well.
    ' In such cases, Merge leaves the shared target instance unchanged and returns a modified copy.
    Public Function Merge(ByVal iChangeDetail As QDaChangeDetailEventArgs) As QDaChangeDetailEventArgs

        Dim lChangeDetail As QDeChangeDetails = mChangeDetails Or iChangeDetail.mChangeDetails
        Dim lRes As QDaChangeDetailEventArgs

        ' Me is reused when the merge adds nothing to it or when it is private and may be
        ' modified; for example, a private Text instance merged with UsingOnly becomes 3 in place.
        If lChangeDetail = mChangeDetails OrElse Not IsShared() Then
            lRes = Me
        ElseIf lChangeDetail = iChangeDetail.mChangeDetails OrElse Not iChangeDetail.IsShared() Then
            lRes = iChangeDetail
        Else
            ' Both are shared and each lacks a bit: TextOnly merged with UsingOnly yields a new
            ' private instance of 3, not TextAndUsing.
            lRes = New QDaChangeDetailEventArgs(lChangeDetail)
        End If
        lRes.mChangeDetails = lChangeDetail
        Return lRes

    End Function

    Public Property TextChanged() As [Boolean]
        Get
            Return (mChangeDetails And QDeChangeDetails.Text) = QDeChangeDetails.Text
        End Get
        Set(ByVal Value As [Boolean])
            If Value Then
                mChangeDetails = mChangeDetails Or QDeChangeDetails.Text
            Else
                mChangeDetails = mChangeDetails And Not QDeChangeDetails.Text
            End If
        End Set
    End Property
    Public Property UsingChanged() As [Boolean]
        Get
            Return (mChangeDetails And QDeChangeDetails.Using) = QDeChangeDetails.Using
        End Get
        Set(ByVal Value As [Boolean])
            If Value Then
                mChangeDetails = mChangeDetails Or QDeChangeDetails.Using
            Else
                mChangeDetails = mChangeDetails And Not QDeChangeDetails.Using
            End If
        End Set
    End Property
End Class
