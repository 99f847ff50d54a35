' Supplies a replaceable default F4 service factory: DefInstance exposes a shared instance that
' callers can swap, and this default implementation returns Nothing for every request.
Option Strict On
Option Explicit On

Namespace F4Service
    Public Class F4DefaultServiceProvider
        Implements IF_F4ServiceProviderFactory

        Public Shared Property DefInstance() As IF_F4ServiceProviderFactory
            Get
                Return sDefInstance
            End Get
            Set(ByVal value As IF_F4ServiceProviderFactory)
                sDefInstance = value
            End Set
        End Property
        ''' <summary>
        ''' Public and initialised at type load, so it can be read or replaced without going through
        ''' DefInstance.
        ''' </summary>
        Public Shared sDefInstance As IF_F4ServiceProviderFactory = New F4DefaultServiceProvider()

        Public Function ObtainF4Service(ByVal iArgs As Object, Optional ByVal iType As Type = Nothing) As Object _
            Implements IF_F4ServiceProviderFactory.ObtainF4Service
            ' iArgs and iType are ignored.
            Return Nothing
        End Function

    End Class

End Namespace
