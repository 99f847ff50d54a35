' A simple formula token without reference
Friend Class QDbFormulaTokenError
    Inherits QDbFormulaToken

#Region " Constructors "
    Public Sub New()
        MyBase.new("ERROR")
    End Sub

    ''' <summary>
    ''' Keeps the operand value and flag that could not be resolved, so Text can report them and
    ''' GetValue can write the value back.
    ''' </summary>
    Public Sub New(ByVal iValue As String, _
        ByVal iValueFlag As QDeOperandFlag)
        MyBase.new("ERROR")
        mValue = iValue
        mValueFlag = iValueFlag
    End Sub
#End Region

#Region " Members "

    Public Overrides Property ModelObject() As IQDDisplayable
        Get
            Return Me
        End Get
        Set(ByVal Value As IQDDisplayable)
        End Set
    End Property

    Public mValue As String = ""
    Public mValueFlag As QDeOperandFlag = QDeOperandFlag.Nil

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ERROR"
        End Get
    End Property

    Public Overrides ReadOnly Property Text() As String
        Get
            ' Text pool entry 559 wrapped in exclamation marks, with &1 the flag name and &2 the
            ' value. With the default text, flag Variable and value X give "!Variable 'X' is
            ' corrupt!".
            Return "!" & QDgGlobal.TextPool("559", "&1 '&2' is corrupt", _
                mValueFlag.ToString, mValue) & "!"
        End Get
    End Property

    Public Overrides Function TokenType() As QDeTokenType
        Return QDeTokenType.ERROR
    End Function

#End Region

#Region " Menu and Commands "
    ''' <summary>
    ''' Only adds the delete entry; the base menu is not called.
    ''' </summary>
    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
        cPopupMenu = cPopupMenu Or QDePopupMenu.DeleteToken
    End Sub

    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, _
                                        ByVal iCommandContext As QDbCommandContext, _
                                        ByRef cResult As QDeCommandAllowed)
        ' Only DeleteToken is enabled and every other command is disabled; the base class may
        ' still adjust the result afterwards.
        Select Case iCommand.Name
            Case "DeleteToken"
                QDgGlobal.ToCommandAllowed(True, cResult)
            Case Else
                QDgGlobal.ToCommandAllowed(False, cResult)
        End Select
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub
#End Region

End Class
