Namespace Global.dramevel.bi.et.common.appl

    ''' <summary>
    ''' The application log that callers name as common.appl.Log; its Trace and Debug halves are
    ''' the classes of this part.
    ''' </summary>
    Public Class Log

        Public Class Trace
            Inherits Global.dramevel.bi.et.wad.log.Trace
        End Class

        Public Class Debug
            Inherits Global.dramevel.bi.et.wad.log.Debug
        End Class

    End Class

End Namespace
