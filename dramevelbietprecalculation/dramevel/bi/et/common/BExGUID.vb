' Turns a new 128-bit GUID into a 25-character base-36 string using digits 0-9 and A-Z. The 16
' bytes become eight 16-bit words, and this multi-word number is divided by 36 twenty-five times.
' Each remainder gives one digit, from the least significant digit up. Since 36^25 is about 8.1e38
' and 2^128 is about 3.4e38, 25 digits hold any GUID, and short values get leading '0's.
#Region "Imports"

Imports System
Imports System.String

#End Region

Namespace Global.dramevel.bi.et.common
' Provide helper functions to work with GUID in BI
Public Class BExGUID

    Private Shared psInit     As Boolean
    Private Shared psBasis    As Integer
    Private Shared psIdLen    As Integer
    Private Shared psTempBasis   As Integer
    Private Shared psTempDigits  As Integer
    Private Shared pstUId()   As Integer
    Private Shared psXLen     As Integer

    Private Shared psChar36 As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"

    ' Retrieve GUID25 based on GUID128
    Public Shared Function GetGuid25() As String

        ' Generate GUID128
        Dim newGuid As Guid = Guid.NewGuid

        ' Convert to GUID25 and return
        Return GuidToGUID25String(newGuid)
    End Function

    ' Convert GUID128 into GUID25
    Private Shared Function GuidToGUID25String(ByVal iGuid As Guid) As String
        Dim iByte(16L) As Byte
        Dim iChar As Char
        Dim iX As Integer
        Dim iY As Integer
        Dim iGuid4Long(8) As Long
        Dim iRemainder As Integer
        Dim iDividend As Long
        Dim ret As String = ""

        iByte = iGuid.ToByteArray()

        ' Convert Byte[16] into Long[8]
        For iX = 0 To 7
            ' Pairs the bytes in ToByteArray order, high byte first; for example, bytes 0x12 and
            ' 0x34 give 0x1234 = 4660.
            iGuid4Long(iX) = &H100L * iByte(iX * 2) + iByte(iX * 2 + 1)
        Next

        For iX = 0 To 24
            iRemainder = 0
            For iY = 0 To 7
                ' Long division from the most significant word down; the remainder is below 36, so
                ' the dividend stays under 36*65536.
                iDividend = iRemainder * &H10000L + iGuid4Long(iY)
                iGuid4Long(iY) = iDividend \ 36L
                iRemainder = CInt(iDividend Mod 36L)
            Next
            iChar = psChar36.Chars(iRemainder)
            ' Prepending puts the last remainder, the most significant digit, at the front.
            ret = iChar & ret
        Next
        Return ret
    End Function
End Class
End Namespace
