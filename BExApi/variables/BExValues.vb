' Holds the list of values for one variable and builds its entries. VariableValueFactory, called
' from BExVariable.CreateInternal, replaces the list and records the owning variable. It then
' picks a value class by VarType and, for characteristic and hierarchy-node variables, also by
' ParameterSelection. SetValue makes the same choice for a single VariableValue record. The list
' and the owner start as Nothing, so Count, Item, GetEnumerator and SetValue all need the factory
' to have run first.
Namespace variables
    Public Class BExValues
        Implements System.Collections.IEnumerable
        ''' <summary>
        ''' Filled only by the factory and SetValue; it is protected so subclasses work on the same
        ''' list.
        ''' </summary>
        Protected oVariableValues As System.Collections.IList
        ''' <summary>
        ''' Owner whose handle, name, type and selection steer both SetValue and the factory.
        ''' </summary>
        Private pVariable As BExVariable
        ''' <summary>
        ''' Yields the stored BExValue objects in insertion order; after a factory call that order
        ''' follows the input records and then each record's values.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return oVariableValues.GetEnumerator
        End Function
        Friend Sub New()

        End Sub
        ''' <summary>
        ''' Returns the number of Variable Values
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Count() As Integer
            Return oVariableValues.Count
        End Function
        ''' <summary>
        ''' Returns the Variable Value according to VarIndex
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Item(ByVal iVarIndex As Integer) As BExValue
            ' An index outside 0 to Count-1 throws inside the list and goes to RaiseXMessage; the
            ' function then ends with no Return and gives Nothing if that call returns.
            Try
                Return CType(oVariableValues.Item(iVarIndex), BExValue)
            Catch Ex As Exception
                RaiseXMessage(Ex)
            End Try
        End Function
        ''' <summary>
        ''' Remove all Variable Values
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub RemoveAll()
            oVariableValues.Clear()
        End Sub
        ''' <summary>
        ''' Flat, all-string record passed between values and callers. LowInt and HighInt carry
        ''' internal keys, the Ext and Text fields carry external keys and texts, and VarID and
        ''' VarHandle name the target variable for SetValue's check.
        ''' </summary>
        Public Structure VariableValue
            Public LowInt As String
            Public HighInt As String
            Public [Operator] As String
            Public Sign As String
            Public VarID As String
            Public VarHandle As String
            Public VarLowText As String
            Public VarHighText As String
            Public VarHighExt As String
            Public VarLowExt As String
        End Structure
        ''' <summary>
        ''' Tells BExCharacteristicValue which side of a record to read.
        ''' </summary>
        Public Enum BExOptions
            Low = 0
            High = 1
        End Enum
        ''' <summary>
        ''' A value for another variable is ignored, because both handle and name must match.
        ''' pVariable is set whenever the factory runs.
        ''' </summary>
        Public Overridable Sub SetValue(ByVal iValue As VariableValue)
            ' Uses And, so both comparisons always run, and pVariable must already be set by the
            ' factory.
            If iValue.VarHandle = pVariable.Handle And iValue.VarID = pVariable.Name Then
                ' The type choice mirrors the factory, but each call adds one entry instead of
                ' looping over a record's values.
                Select Case pVariable.VarType
                    Case BExVariable.VariableType.HierarchyNode
                        ' Any selection other than single or multiple value adds nothing for a
                        ' hierarchy node.
                        Select Case pVariable.ParameterSelection
                            Case BExVariable.VariableParameterSelection.SingleValue
                                oVariableValues.Add(New BExHierarchyNodeValue(iValue))
                            Case BExVariable.VariableParameterSelection.MultipleValue
                                oVariableValues.Add(New BExHierarchyNodeValue(iValue))
                        End Select
                    Case BExVariable.VariableType.Hiearchy
                        oVariableValues.Add(New BExHierarchyValue(iValue))
                    Case BExVariable.VariableType.Formula
                        oVariableValues.Add(New BExFormulaValue(iValue))
                    Case BExVariable.VariableType.Text
                        oVariableValues.Add(New BExTextValue(iValue))
                    Case Else
                        ' ValueSet and PreQuery match no case here, so a characteristic variable
                        ' with either selection gets nothing added.
                        Select Case pVariable.ParameterSelection
                            Case BExVariable.VariableParameterSelection.SingleValue
                                ' A single-value variable keeps at most one entry, so setting "A"
                                ' and then "B" leaves only "B"; every other case appends.
                                oVariableValues.Clear()
                                oVariableValues.Add(New BExCharacteristicValue(iValue))
                            Case BExVariable.VariableParameterSelection.SelectOption
                                oVariableValues.Add(New BExSelectOptionCharacteristicValue(iValue))
                            Case BExVariable.VariableParameterSelection.MultipleValue
                                oVariableValues.Add(New BExCharacteristicValue(iValue))
                            Case BExVariable.VariableParameterSelection.Interval
                                oVariableValues.Add(New BExIntervalCharacteristicValue(iValue))
                        End Select
                End Select
            End If
        End Sub
        ''' <summary>
        ''' Rebuilds the list from scratch on every call, dropping earlier values. Only records
        ''' whose handle and name both match are read. If none match, the list stays empty, but
        ''' pVariable is still set.
        ''' </summary>
        Friend Sub VariableValueFactory(ByVal iVarDefn As BExVariable, ByVal iVarValues() As BExDeSer_VariableValues)
            oVariableValues = New System.Collections.ArrayList
            pVariable = iVarDefn
            Dim lVarValue As BExDeSer_Value
            Dim lVariable As BExDeSer_VariableValues
            ' A Nothing array throws here, after the list and owner have already been replaced.
            For Each lVariable In iVarValues
                ' Records for other variables in the same array are skipped; two matching records
                ' both contribute, in array order.
                If (lVariable.VAR_ID.HANDLE = iVarDefn.Handle And lVariable.VAR_ID.VNAM = iVarDefn.Name) Then
                    pVariable = iVarDefn
                    ' VarType and ParameterSelection are read again for each matching record, and
                    ' an unknown code goes to RaiseXMessage.
                    Select Case iVarDefn.VarType
                        Case BExVariable.VariableType.HierarchyNode
                            Select Case iVarDefn.ParameterSelection
                                Case BExVariable.VariableParameterSelection.SingleValue
                                    For Each lVarValue In lVariable.Values
                                        oVariableValues.Add(New BExHierarchyNodeValue(lVarValue))
                                    Next
                                Case BExVariable.VariableParameterSelection.MultipleValue
                                    For Each lVarValue In lVariable.Values
                                        oVariableValues.Add(New BExHierarchyNodeValue(lVarValue))
                                    Next
                            End Select
                        Case BExVariable.VariableType.Hiearchy
                            For Each lVarValue In lVariable.Values
                                oVariableValues.Add(New BExHierarchyValue(lVarValue))
                            Next
                        Case BExVariable.VariableType.Formula
                            For Each lVarValue In lVariable.Values
                                oVariableValues.Add(New BExFormulaValue(lVarValue))
                            Next
                        Case BExVariable.VariableType.Text
                            For Each lVarValue In lVariable.Values
                                oVariableValues.Add(New BExTextValue(lVarValue))
                            Next
                        Case Else
                            Select Case iVarDefn.ParameterSelection
                                Case BExVariable.VariableParameterSelection.SingleValue
                                    For Each lVarValue In lVariable.Values
                                        ' Single and multiple value build the same low-side values
                                        ' here; the one-entry limit applies only in SetValue, so a
                                        ' record with three values gives three entries.
                                        oVariableValues.Add(New BExCharacteristicValue(lVarValue, BExOptions.Low))
                                    Next
                                Case BExVariable.VariableParameterSelection.MultipleValue
                                    For Each lVarValue In lVariable.Values
                                        oVariableValues.Add(New BExCharacteristicValue(lVarValue, BExOptions.Low))
                                    Next
                                Case BExVariable.VariableParameterSelection.SelectOption
                                    For Each lVarValue In lVariable.Values
                                        ' Each select-option entry reads both sides of the record,
                                        ' plus its sign and operator.
                                        oVariableValues.Add(New BExSelectOptionCharacteristicValue(lVarValue))
                                    Next
                                Case BExVariable.VariableParameterSelection.Interval
                                    For Each lVarValue In lVariable.Values
                                        oVariableValues.Add(New BExIntervalCharacteristicValue(lVarValue))
                                    Next
                            End Select

                    End Select
                End If
            Next
        End Sub
        Public Enum BExTextType
            [Short] = 0
            Middle = 1
            [Long] = 2
        End Enum
    End Class
End Namespace
