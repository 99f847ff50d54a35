''' <summary>
''' Result of SelUIFormSaveSelection: the favourite set to save into. Key is the id of an existing
''' set to overwrite, or empty for a new set; Text is the set's name.
''' </summary>
Friend Class SelUISaveSelectionResult

    Private mValue As SelUIKeyTextValue

    Friend Sub New(ByVal pValue As SelUIKeyTextValue)
        mValue = pValue
    End Sub

    Friend ReadOnly Property Value() As SelUIKeyTextValue
        Get
            Return mValue
        End Get
    End Property

End Class
