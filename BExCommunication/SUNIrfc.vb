Option Explicit On 

Imports dramevel.bi.et.Communication.SUNI
Imports SAP.Connector
Imports System.Diagnostics

''' <summary>
''' BW_Front_End has no explicit value, so it takes the next one, 6.
''' </summary>
Public Enum Application
    ANA = 0
    QD = 1
    RD = 2
    WAD = 3
    OS = 4
    SEL = 5
    BW_Front_End
End Enum

Public Class SUNIrfc
    Implements ISUNI

    ''' <summary>
    ''' Shared by every instance and created once by Init, so setting SAPConnection on any instance
    ''' changes the connection that all instances call through.
    ''' </summary>
    Private Shared psFUGR As BExGeneratedSUNI
    Private pConnection As BExSAPConnection
    Public Property SAPConnection() As BExSAPConnection Implements ISUNI.SAPConnection
        Get
            Return pConnection
        End Get
        Set(ByVal Value As BExSAPConnection)
            pConnection = Value
            ' Nothing clears the shared connection as well as this instance's.
            If Value Is Nothing Then
                psFUGR.Connection = Nothing
            Else
                psFUGR.Connection = pConnection.Connection
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns True only when the call raises nothing: an ABAP exception with code
    ''' FUNCTION_NOT_EXIST gives False, any other ABAP exception is traced and also gives False, and
    ''' exceptions of other types propagate. The output values are discarded.
    ''' </summary>
    Public Function FUNCTION_EXISTS(ByVal iFuncName As String) As Boolean Implements ISUNI.FUNCTION_EXISTS
        Try
            Dim G_SUBRC As String
            Dim G_ERRMSVAR1 As String
            Dim G_ERRMSVAR2 As String
            Dim G_ERRMSVAR3 As String
            Call psFUGR.FUNCTION_EXISTS(iFuncName, G_SUBRC, G_ERRMSVAR1, G_ERRMSVAR2, G_ERRMSVAR3)
        Catch ex As SAP.Connector.RfcAbapException
            If ex.ErrorCode = "FUNCTION_NOT_EXIST" Then
                Return False
            Else
                System.Diagnostics.Trace.WriteLine("SUNIrfc.FUNCTION_EXISTS: " + ex.Message + ControlChars.Cr + ex.ErrorCode + ControlChars.Cr + ex.StackTrace)
                System.Diagnostics.Trace.Flush()
                Return False
            End If
        End Try
        Return True
    End Function

    Friend Sub New()
        Init()
    End Sub

    Friend Shared Sub Init()
        ' Locking on the type means that concurrent first callers create only one shared instance.
        SyncLock GetType(SUNIrfc)
            If psFUGR Is Nothing Then
                psFUGR = New BExGeneratedSUNI
            End If
        End SyncLock
    End Sub
End Class
