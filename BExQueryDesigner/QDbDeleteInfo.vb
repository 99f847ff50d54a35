''' <summary>
''' Holds the mode, area and delete flag of one delete operation; Clone returns a shallow
''' member-wise copy, so the copy's fields can change without affecting the original.
''' </summary>
Friend Class QDbDeleteInfo
  Implements System.ICloneable

#Region "Fields"

  Public DeleteType As QDeMode
  Public AreaType As QDeAreaType
  Public IsDelete As Boolean

#End Region

#Region "Public Constructors"

  Public Sub New(ByVal iDeleteType As QDeMode, ByVal iAreaType As QDeAreaType)
    DeleteType = iDeleteType
    AreaType = iAreaType
    IsDelete = False
  End Sub

#End Region

#Region "ICloneable Interface"

  Public Function Clone() As Object Implements System.ICloneable.Clone
    Return MemberwiseClone()
  End Function

#End Region

End Class
