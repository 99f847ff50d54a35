' An exception that records the class and method where a failure happened and an optional causing
' exception. Message is rebuilt from these three values on every read, so the stored text never
' goes stale.
Namespace BExXMessage
   Public Class XMessage
      Inherits Exception


#Region "Declarations"

      Private pMethod As String
      Private pClass As String

      ''' <summary>
      ''' Kept here rather than in the base InnerException, which stays Nothing because no base
      ''' constructor receives it.
      ''' </summary>
      Private pException As Exception

#End Region


#Region "Properties"

      ''' <summary>
      ''' Returns the exception given to the constructor, or Nothing when none was passed.
      ''' </summary>
      Public ReadOnly Property InheritedException() As Exception
         Get
            Return pException
         End Get
      End Property

      Public ReadOnly Property MethodName() As String
         Get
            Return pMethod
         End Get
      End Property

      Public ReadOnly Property ClassName() As String
         Get
            Return pClass
         End Get
      End Property

      Public Overrides ReadOnly Property Message() As String
         Get
				Dim nMsg As String

            ' Class "TableServices", method "TableFromTXT" and inner text "x" give "Programmfehler
            ' in:TableServices,TableFromTXT.Fehlertext: x".
            nMsg = "Programmfehler in:" & pClass & "," & pMethod & "."
            ' With no inner exception the text stops after the method name, for example
            ' "Programmfehler in:A,B.".
            If pException IsNot Nothing Then
               nMsg = nMsg & _
               "Fehlertext: " & pException.Message
            End If
            ' Assigning to the property name inside Get sets its return value.
            Message = nMsg
         End Get
      End Property

#End Region


#Region "Constructor"

      ''' <summary>
      ''' A class or method passed as Nothing joins into Message as empty text, because &amp; treats
      ''' Nothing as an empty string.
      ''' </summary>
      Public Sub New(ByVal iClass As String, _
                     ByVal iMethod As String, _
                     Optional ByVal iException As Exception = Nothing)
         '--------------------------------------------------------------
         pClass = iClass
         pMethod = iMethod
         pException = iException

      End Sub

#End Region

   End Class

End Namespace
