' Shows the error messages of an RFC reply and reports whether the user chose to abort. Each
' overload first decides from the message table, the return code and the highest message type
' whether anything is wrong. It then shows a box naming the severity, lists each message with its
' variables filled in, and asks Abort, Retry or Ignore. The two overloads hold the same logic for
' the RSWAD and RZX2 message types.
Option Strict On
Option Explicit On
Imports dramevel.bi.et.common.BExCAConstants
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.RSWAD
Imports dramevel.bi.et.Communication.RZX2
Imports dramevel.bi.et.Communication.BExTextPool

Public Class BExCATerminalIllness

    Dim mMaxMessage As String
    Private l_e_t_messages As New RSWAD.BICS_PROV_T_MESSAGE

    Public Shared Function processFatalMessages(ByVal l_e_t_messages As RSWAD.BICS_PROV_T_MESSAGE, ByVal l_e_subrc As Integer, ByVal l_e_max_Message As String, Optional ByVal iRFCName As String = "") As Boolean
        Dim l_e_msg As RSWAD.BICS_PROV_MESSAGE
        Const All_MSG_INFO As Boolean = False
        ' Nothing is shown only when there are no messages, the return code is 0 and no highest
        ' type is given; a nonzero code alone still passes this check.
        If l_e_t_messages.Count = 0 AndAlso l_e_subrc = 0 AndAlso l_e_max_Message = String.Empty Then
            Return False
        End If
        Select Case l_e_max_Message
            Case "A"
                MsgBox("Fatal Error During RFC-Communication (A)")
            Case "X"
                MsgBox("Fatal Error During RFC-Communication (X)")
            ' With no highest type, an empty table returns False without any box, even when the
            ' return code is nonzero, for example 4.
            Case ""
                If l_e_t_messages.Count = 0 Then
                    Return False
                End If
            ' Any other type, for example E, gets the plain error box. Every case that does not
            ' return falls through to the message list.
            Case Else
                MsgBox("Error During RFC-Communication (X)")
        End Select

        Dim msg As String = "Messages for RFC " & iRFCName & vbCrLf
        For Each l_e_msg In l_e_t_messages
            ' All_MSG_INFO is the constant False, so the body runs once per message.
            Do
                Try
                    msg += l_e_msg.MSGTY & l_e_msg.MSGNO & "(" & l_e_msg.MSGID & ")" & BExTextPool.ReplaceParametersAsInMessages(l_e_msg.TEXT, New String() {l_e_msg.MSGV1, l_e_msg.MSGV2, l_e_msg.MSGV3, l_e_msg.MSGV4}) & vbCrLf
                Catch ex As Exception
                    BExTrace.WriteException("Bad Message ", ex)
                    ' If substituting MSGV1 to MSGV4 fails, the line falls back to the number and
                    ' raw text, so one bad message does not cut the list short.
                    msg += l_e_msg.MSGNO & "?" & l_e_msg.TEXT & vbCrLf
                End Try
            Loop While All_MSG_INFO
        Next

        ' True only for Abort; Retry and Ignore both give False.
        Return MsgBox(msg, MsgBoxStyle.AbortRetryIgnore) = MsgBoxResult.Abort
    End Function

    ''' <summary>
    ''' Same steps as the RSWAD overload, for the RZX2 message types. A change to one needs the same
    ''' change in the other to keep their behaviour alike.
    ''' </summary>
    Public Shared Function processFatalMessages(ByVal l_e_t_messages As RZX2.BICS_PROV_T_MESSAGE, ByVal l_e_subrc As Integer, ByVal l_e_max_Message As String, Optional ByVal iRFCName As String = "") As Boolean
        Dim l_e_msg As RZX2.BICS_PROV_MESSAGE
        Const All_MSG_INFO As Boolean = False
        If l_e_t_messages.Count = 0 AndAlso l_e_subrc = 0 AndAlso l_e_max_Message = String.Empty Then
            Return False
        End If
        Select Case l_e_max_Message
            Case "A"
                MsgBox("Fatal Error During RFC-Communication (A)")
            Case "X"
                MsgBox("Fatal Error During RFC-Communication (X)")
            Case ""
                If l_e_t_messages.Count = 0 Then
                    Return False
                End If
            Case Else
                MsgBox("Error During RFC-Communication (X)")
        End Select

        Dim msg As String = "Messages for RFC " & iRFCName & vbCrLf
        For Each l_e_msg In l_e_t_messages
            Do
                Try
                    msg += l_e_msg.MSGTY & l_e_msg.MSGNO & "(" & l_e_msg.MSGID & ")" & BExTextPool.ReplaceParametersAsInMessages(l_e_msg.TEXT, New String() {l_e_msg.MSGV1, l_e_msg.MSGV2, l_e_msg.MSGV3, l_e_msg.MSGV4}) & vbCrLf
                Catch ex As Exception
                    BExTrace.WriteException("Bad Message ", ex)
                    msg += l_e_msg.MSGNO & "?" & l_e_msg.TEXT & vbCrLf
                End Try
            Loop While All_MSG_INFO
        Next

        Return MsgBox(msg, MsgBoxStyle.AbortRetryIgnore) = MsgBoxResult.Abort
    End Function

End Class
