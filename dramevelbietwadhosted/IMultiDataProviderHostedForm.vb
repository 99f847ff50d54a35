' Defines the contract for forms bound to several data providers, with a record describing each
' provider's name, kind and text.
Imports System

Public Interface IMultiDataProviderHostedForm   '  Multi-DP-Aware and DP-agnostic

    Property DataSourcesMapping() As System.Array

    Class DataSource
        Public DP_Name As String
        Public DPType As EnumDPType
        Public TechName As String
        Public Text As String
        Public Cookie As String

        Enum EnumDPType
            VIEW
            QUERY
            SELECTION_OBJECT
            INFOPROVIDER
        End Enum
    End Class
End Interface
