''' <summary>Create structure, dimension or selection from the model-
''' object of the given command context.</summary>
''' <remarks>Updates all related control accordingly.</remarks>
Friend Class QDbCommandCreateInverseFormulas
    Inherits QDbCommandBase

    ''' <summary>Initializes this command instance.</summary>
    ''' <remarks>Default initialization with general constants.</remarks>
    Protected Overrides Sub Init()
        Init("CreateInverseFormulas", QDgConstants.IconId.StructureMemberKeyfigFormulaInverse, "ZTN", "Create inverse formulas")
    End Sub

    ''' <summary>Initializes this command instance.</summary>
    Protected Overrides Sub Init _
        (ByVal iName As String, _
        ByVal iIconId As Integer, _
        ByVal iTextKey As String, _
        ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        ' Only context dependence is set; undo and change flags keep their base values.
        pIsContextDependent = True
    End Sub

    ''' <summary>Constructor based on application data object.</summary>
    ''' <param name="iApplicationData">application data</param>
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    ''' <summary>Cloning constructor.</summary>
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    ''' <summary>Execution method.</summary>
    ''' <returns>True, if executed successfully.</returns>
    ''' <remarks>The model-object of the command context will be instantiated
    ''' accroding to its <see cref="QDeAreaType"/> and will be initialized.
    ''' </remarks>
    ''' <example>In QDeAreaType.StructureMembers area a command context's model-object of type
    ''' <see cref="QDbStructureMember"/> will be made a structure, if it is a simple member
    ''' or will be made a dimenson, if it is a hierarchy node.
    ''' </example>
    Protected Overrides Function ExecuteCommand() As Boolean
        ' Acts only when exactly one view is selected; otherwise nothing happens.
        If CurrentCommandContext.ViewsCount = 1 Then
            ' The enable check only tests for IQDFormulaInverse; this cast additionally
            ' requires the model object to be a QDbFormula.
            Dim OriginalFormula As QDbFormula = DirectCast(CurrentCommandContext.FirstView.ModelObject, QDbFormula)
            'Call overloaded function so that we can see if we automatically created
            'inverse formula with new function .
            OriginalFormula.CreateInverseFormula(CurrentCommandContext.AreaType)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Updates the visible and enabled state of the command's associated control
    ''' based on a given <see cref="QDcCommandContext">command context</see>.
    ''' </summary>
    ''' <param name="iForce">False, if necessary revalidation test may be skipped</param>
    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        ' Visibility comes from the inverse-formula capability alone; enabling is decided per
        ' context in the overload below.
        SetVisibility(QDgCapabilities.IsInverseFormula(), True, False)
    End Sub


    Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
        Dim isEnabled As Boolean

        ' Enabled only for exactly one invertable formula that cannot be inverted
        ' automatically, so the command appears only where the inverse must be created
        ' explicitly.
        If Visible AndAlso iCommandContext.ViewsCount = 1 AndAlso _
           TypeOf iCommandContext.FirstView.ModelObject Is IQDFormulaInverse Then
            isEnabled = DirectCast(iCommandContext.FirstView.ModelObject, IQDFormulaInverse).IsInvertable() AndAlso _
                     Not DirectCast(iCommandContext.FirstView.ModelObject, IQDFormulaInverse).AutoInversionPossible()
        Else
            isEnabled = False
        End If
        Me.Enabled = isEnabled
    End Sub

End Class
