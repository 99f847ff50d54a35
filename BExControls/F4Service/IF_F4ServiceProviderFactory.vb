' Declares lookup of a service object from arguments and an optional requested type.
Namespace F4Service
Public Interface IF_F4ServiceProviderFactory
    Function ObtainF4Service(ByVal iArgs As Object, Optional ByVal iType As System.Type = Nothing) As Object
End Interface
End Namespace
