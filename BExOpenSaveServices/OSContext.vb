' Bundles what one open/save action works with: the SAP connection, the mode, the object type, the
' selectable sub-object types and the data provider that fetches nodes and objects. Fields are
' public and writable. Clone makes a shallow copy, and IsEqual decides whether two contexts
' describe the same action, comparing connection and provider by identity and the rest by value.
Option Strict On
Option Explicit On

Imports dramevel.bi.et.common
Imports dramevel.bi.et.Communication

''' <summary>
''' context of the current open/save action
''' </summary>
''' <remarks>
''' </remarks>
Friend Class OSContext
    Public Connection As BExSAPConnection
    Public Mode As OSMode
    Public ObjectType As BExObjects.BExObjectType
    Public SelectableSubObjectTypes() As BExObjects.BExObjectType
    Public DataProv As IOSDataProvider

    Public Sub New(ByVal pConnection As BExSAPConnection, _
                    ByVal pMode As OSMode, _
                    ByVal pObjType As BExObjects.BExObjectType, _
                    ByVal pDataProv As IOSDataProvider, _
                    Optional ByVal pSelectableSubObjTypes() As BExObjects.BExObjectType = Nothing)
        Connection = pConnection
        Mode = pMode
        ObjectType = pObjType
        DataProv = pDataProv
        ' A missing list becomes an empty array so the constructor never leaves Nothing here;
        ' IsEqual still treats an empty array and Nothing as different.
        If pSelectableSubObjTypes Is Nothing Then
            SelectableSubObjectTypes = New BExObjects.BExObjectType() {} 'empty array
        Else
            SelectableSubObjectTypes = pSelectableSubObjTypes
        End If
    End Sub

    ''' <summary>
    ''' MemberwiseClone copies references, so the clone shares connection, provider and sub-type
    ''' array; changing an element of that array shows in both, while assigning a new array does
    ''' not.
    ''' </summary>
    Public Function Clone() As OSContext
        Return CType(Me.MemberwiseClone(), OSContext)
    End Function

    Public Function IsEqual(ByVal pOther As OSContext) As Boolean
        Dim i As Integer

        If pOther Is Nothing Then
            Return False
        End If

        With pOther
            ' Connection and provider must be the very same instances; equivalent but distinct
            ' objects make the contexts unequal.
            If Connection IsNot .Connection Then
                Return False
            End If

            If Mode <> .Mode Then
                Return False
            End If

            If ObjectType <> .ObjectType Then
                Return False
            End If

            If DataProv IsNot .DataProv Then
                Return False
            End If

            If SelectableSubObjectTypes Is Nothing And Not .SelectableSubObjectTypes Is Nothing OrElse _
                Not SelectableSubObjectTypes Is Nothing And .SelectableSubObjectTypes Is Nothing Then
                Return False
            End If

            If Not SelectableSubObjectTypes Is Nothing AndAlso Not .SelectableSubObjectTypes Is Nothing Then
                If SelectableSubObjectTypes.Length <> .SelectableSubObjectTypes.Length Then
                    Return False
                End If

                ' Order matters: {A, B} and {B, A} compare unequal.
                For i = 0 To .SelectableSubObjectTypes.Length - 1
                    If SelectableSubObjectTypes(i) <> .SelectableSubObjectTypes(i) Then
                        Return False
                    End If
                Next
            End If
        End With

        Return True
    End Function
End Class
