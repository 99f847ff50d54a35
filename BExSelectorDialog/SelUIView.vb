
''' <summary>
''' Holds the selectable views of a selector dialog, each an immutable set of view type, caption and
''' search flag fixed at construction, in a typed list addressed from 1 rather than 0. Views are
''' appended with Add, read or replaced by 1-based index, and tested for membership by object
''' identity.
''' </summary>
Friend Class SelUIViews
	Inherits CollectionBase
	
	
	Public Sub Add(ByVal pView As SelUIView)
		List.Add(pView)
	End Sub
	
	
	Default Public Property Item(ByVal pIndex As Integer) As SelUIView
		Get
			' Callers pass 1-based positions, so index 1 reads List(0); an index of 0 or above
			' Count fails in the underlying list.
			Return CType(List(pIndex - 1), SelUIView)
		End Get
		Set(ByVal Value As SelUIView)
			List(pIndex - 1) = Value
		End Set
	End Property
	
	
	Public Function Contains(ByVal pView As SelUIView) As Boolean
		
		If pView Is Nothing Then
			Contains = False
			Exit Function
		End If
		
		Dim lView As SelUIView
		For Each lView In List
			' Identity comparison, so a separate view with the same type and caption is not
			' counted as contained.
			If lView Is pView Then
				Contains = True
				Exit Function
			End If
		Next lView
		
		'not found!
		Contains = False
		
	End Function
	
End Class

Friend Class SelUIView
	
	'=====================================================
	'memebervariables
	'=====================================================
	Dim mViewType As SelUIViewType
	Dim mCaption As String
	Dim mSupportsSearch As Boolean
	
	
	'=====================================================
	'publicproperties
	'=====================================================
	Public ReadOnly Property ViewType() As SelUIViewType
		Get
			ViewType = mViewType
		End Get
	End Property
	
	
	Public ReadOnly Property Caption() As String
		Get
			Caption = mCaption
		End Get
	End Property
	
	
	Public ReadOnly Property SupportsSearch() As Boolean
		Get
			SupportsSearch = mSupportsSearch
		End Get
	End Property
	
	
	'=====================================================
	'publicmethods
	'=====================================================
	Public Overrides Function ToString() As String
		ToString = mCaption
	End Function
	
	
	'=====================================================
	'implementation
	'=====================================================
	Public Sub New(ByVal pViewType As SelUIViewType, ByVal pCaption As String, ByVal pSupportsSearch As Boolean)
		MyBase.New()
		
		' These fields are set only here, so a view cannot change after creation.
		mViewType = pViewType
		mCaption = pCaption
		mSupportsSearch = pSupportsSearch
		
	End Sub
	
End Class
