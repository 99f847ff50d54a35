Option Explicit On
Option Strict On

''' <summary>Codes shared by the properties of an exception.</summary>
Friend NotInheritable Class QDpException

    ''' <summary>Presentation on characteristic cells sent while the exception is not shown there (QDpExceptionPresentationOnTuple.None).</summary>
    Public Const DisplayOnTupleZero As String = QDpExceptionPresentationOnTuple.None

End Class
