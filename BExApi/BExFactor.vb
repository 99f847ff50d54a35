''' <summary> Represents a value within a restricted CKF or NKF, a query ExceptionTerm or an element in a user selection statement. </summary>
Public Class BExFactor
    ''' <summary>
    ''' Low and high bounds, each with an external form and a long text, copied from one
    ''' deserialized factor row.
    ''' </summary>
    Private pLow, pLowExt, pLowTxtLg As String
    Private pHigh, pHighTxtLg, pHighExt As String
    Private pMember1, pMember2 As String
    Private pOperator, pSign As String


    Public ReadOnly Property Low() As String
        Get
            Return pLow
        End Get
    End Property

    Public ReadOnly Property LowExt() As String
        Get
            Return pLowExt
        End Get
    End Property

    Public ReadOnly Property LowTxtLg() As String
        Get
            Return pLowTxtLg
        End Get
    End Property

    Public ReadOnly Property High() As String
        Get
            Return pHigh
        End Get
    End Property

    Public ReadOnly Property HighTxtLg() As String
        Get
            Return pHighTxtLg
        End Get
    End Property

    Public ReadOnly Property HighExt() As String
        Get
            Return pHighExt
        End Get
    End Property

    Public ReadOnly Property Member1() As String
        Get
            Return pMember1
        End Get
    End Property

    Public ReadOnly Property Member2() As String
        Get
            Return pMember2
        End Get
    End Property

    Public ReadOnly Property [Operator]() As String
        Get
            Return pOperator
        End Get
    End Property

    Public ReadOnly Property Sign() As String
        Get
            Return pSign
        End Get
    End Property

    ''' <summary>
    ''' Takes the value fields from iFacRow itself and searches the whole iFac array for the
    ''' structure member names.
    ''' </summary>
    Public Sub CreateFromDeSer(ByVal iFacRow As BExDeSer_Fac, ByRef iFac() As BExDeSer_Fac)

        Dim ActFac As BExDeSer_Fac
        Dim FirstFac As Boolean = True

        pLow = iFacRow.LOW
        pHigh = iFacRow.HIGH
        pLowExt = iFacRow.LOWEXT
        pLowTxtLg = iFacRow.LOWTXTLG
        pHighExt = iFacRow.HIGHEXT
        pHighTxtLg = iFacRow.HIGHTXTLG


        ' A factor row matches when it has the same ELTUID and IOBJNM "1STRUC". The first match
        ' sets Member1, and each later match overwrites Member2, so Member2 ends up with the last
        ' match. With one match or none, Member2 stays Nothing.
        For Each ActFac In iFac
            If ActFac.ELTUID = iFacRow.ELTUID And (ActFac.IOBJNM = "1STRUC" And ActFac.TERM = ActFac.TERM) Then
                If FirstFac Then
                    pMember1 = ActFac.ATTRINM
                    FirstFac = False
                Else
                    pMember2 = ActFac.ATTRINM
                End If
            End If
        Next
    End Sub
End Class
