' Implements the selector's variable editor interface by running the Query Designer's own
' commands. A private QDbCommandManager, built on a QDfForm that this class creates but does not
' display, executes "EditElement", "SaveElement" and "Delete" against a variable's view.
' NewVariable, EditVariableByName and EditVariableByUID leave the variable they worked on in
' mVariable. GetEditorResult reports that variable back, so it belongs after one of those calls.
Option Explicit On
Option Strict On
Imports dramevel.bi.et
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.querydesigner.appl
Imports dramevel.bi.et.common
Imports dramevel.bi.et.selector.api

Partial Friend Class QDbSelectorVariableEditor
    Implements ISelVariableEditor
    ''' <summary>
    ''' NewVariable and EditVariableByName reset this to Nothing on failure, so GetEditorResult then
    ''' returns empty values.
    ''' </summary>
    Private mVariable As QDbVariable

    Private mSingleValuesOnly, mIntervalsOnly As Boolean
    Private mCommandManager As QDbCommandManager
    Private mDummyForm As QDfForm

    ''' <summary>
    ''' The command manager takes a form, and mDummyForm fills that role.
    ''' </summary>
    Friend Sub New(ByVal iApplicationData As QDbApplicationData)
        mDummyForm = New QDfForm
        mCommandManager = New QDbCommandManager(iApplicationData, mDummyForm)
    End Sub

    ''' <summary>
    ''' Returns False without editing when edit access is refused. Changed is cleared first so that,
    ''' after EditElement, it reflects only the dialog's changes. The save runs only when the edit
    ''' succeeded, something changed and the change is granted; otherwise the earlier Changed value
    ''' is restored. The result is the edit command's, not the save's.
    ''' </summary>
    Friend Overloads Function EditVariable(ByVal iVariable As QDbVariable) As Boolean
        If iVariable.RequestAccessLevel(QDeAccess.Edit) Then

            Dim varModifiedSave As Boolean
            Dim editElement, saveElement As QDbCommandBase
            Dim lCommandContext As QDbCommandContext

            varModifiedSave = iVariable.Changed
            iVariable.Changed = False

            Dim viewVariable As IQDView = iVariable.ToDisplay(QDeAreaType.Nil)
            lCommandContext = New QDbCommandContext()
            lCommandContext.View = viewVariable
            editElement = mCommandManager.CommandGet("EditElement", lCommandContext)

            mCommandManager.DoExecuteCommand(editElement)

            If editElement.ExecutionResult AndAlso iVariable.Changed AndAlso iVariable.IsChangeGranted Then
                saveElement = mCommandManager.CommandGet("SaveElement")
                Dim commandContext As New QDbCommandContext
                commandContext.AreaType = QDeAreaType.Variable
                commandContext.View = viewVariable
                saveElement.SetCommandContext(commandContext)
                ' The save goes through the queued path, while the edit above executes directly.
                mCommandManager.DoExecuteCommandQueued(saveElement)
            Else
                iVariable.Changed = varModifiedSave
            End If

            EditVariable = editElement.ExecutionResult

        End If
    End Function

    ''' <summary>
    ''' Runs the "Delete" command on the variable's view and returns its ExecutionResult; mVariable
    ''' is not touched.
    ''' </summary>
    Friend Overloads Function DeleteVariable(ByVal iVariable As QDbVariable) As Boolean
        Dim deleteCommand As QDbCommandBase
        Dim lCommandContext As QDbCommandContext
        Dim viewVariable As IQDView = iVariable.ToDisplay(QDeAreaType.Nil)

        lCommandContext = New QDbCommandContext()
        deleteCommand = Nothing
        lCommandContext.View = viewVariable
        deleteCommand = mCommandManager.CommandGet("Delete", lCommandContext)

        mCommandManager.DoExecuteCommand(deleteCommand)

        DeleteVariable = deleteCommand.ExecutionResult
    End Function

    Public Sub SetRestrictions(ByVal iSingleValuesOnly As Boolean, ByVal iIntervalsOnly As Boolean) Implements ISelVariableEditor.SetRestrictions
        mSingleValuesOnly = iSingleValuesOnly
        mIntervalsOnly = iIntervalsOnly
    End Sub

    ''' <summary>
    ''' Maps the requested type to a type code and text length, creates the variable on the matching
    ''' characteristic and opens it for editing. For example, NewText gives code "3", MetaText and
    ''' length 60, while NewGlobalInfoObject gives code "5" with length 0.
    ''' </summary>
    Public Function NewVariable(ByVal iType As SELTVariableType, Optional ByVal iInfoObjName As String = "") As Boolean Implements ISelVariableEditor.NewVariable
        Dim lInfoObj As QDbCharacteristic = Nothing
        Dim bContinue As Boolean
        Dim varType As String = ""
        Dim textLength As Integer = 0
        Select Case iType
            Case SELTVariableType.NewInfoObject
                ' The name "1VARIABLE" is refused with a message, leaving lInfoObj Nothing so the
                ' function returns False.
                If iInfoObjName = "1VARIABLE" Then
                    QDgGlobal.MessageBox("Variable type not supported", "Variable Editor", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                Else
                    lInfoObj = QDbCharacteristic.Create(iInfoObjName)
                    ' The created characteristic's own type decides: text and formula
                    ' characteristics get the same codes and lengths as NewText and NewFormula.
                    Select Case True
                        Case TypeOf lInfoObj Is QDmText
                            varType = "3"
                            textLength = 60
                        Case TypeOf lInfoObj Is QDmFormula
                            varType = "4"
                            textLength = 32
                        Case Else
                            varType = "1" 'NewInfoObject
                    End Select
                End If

            Case SELTVariableType.NewText
                varType = "3" 'New text variable
                lInfoObj = DirectCast(QDmMetaBase.MetaText, QDbCharacteristic)
                textLength = 60

            Case SELTVariableType.NewFormula
                varType = "4" 'New formula variable
                lInfoObj = DirectCast(QDmMetaBase.MetaFormula, QDbCharacteristic)
                textLength = 32

            Case SELTVariableType.NewGlobalInfoObject
                lInfoObj = QDbCharacteristic.Create(iInfoObjName)
                varType = "5" 'New global variable

            Case SELTVariableType.NewHierarchy
                lInfoObj = QDbCharacteristic.Create(iInfoObjName)
                varType = "2" 'New hierarchy variable

            Case Else
                QDgGlobal.MessageBox("Variable type not supported", "Variable Editor", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
        End Select

        If Not lInfoObj Is Nothing Then
            ' Creation proceeds only when the NewVariable command's authority check returns 0;
            ' otherwise the result stays False.
            If CType(QDbApplicationData.Commands("NewVariable"), QDbCommandNewVariable).CreateVarAuthtyCheck = 0 Then
                mVariable = New QDbVariable(lInfoObj)
                mVariable.VariableType.Value = varType
                ' The default text comes from text pool entry "ZUR" with "New Variable" as
                ' fallback, and Name.Generate assigns the technical name before the editor opens.
                DirectCast(mVariable, QDbSelection).Text.Value = QDgGlobal.TextPool("ZUR", "New Variable")
                mVariable.Name.Generate(mCommandManager.ApplicationData)
                mVariable.TextLength.Value = textLength
                bContinue = EditVariable(mVariable)

                ' A new variable whose edit failed is disposed and dropped. A successful one is
                ' added to the characteristic only if not already in its Variables, so it is never
                ' listed twice.
                If Not bContinue AndAlso Not mVariable Is Nothing AndAlso mVariable.IsNew Then
                    mVariable.Dispose()
                    mVariable = Nothing
                End If
                If bContinue AndAlso Not mVariable Is Nothing AndAlso Not lInfoObj.Variables.Contains(mVariable) Then
                    lInfoObj.VariableAdd(mVariable)
                End If
            End If

        End If

        NewVariable = bContinue

    End Function

    Public Function EditVariableByName(ByVal iVarName As String) As Boolean Implements ISelVariableEditor.EditVariableByName
        Dim result As Boolean

        ' An unknown name leaves mVariable Nothing and the result False.
        mVariable = QDbVariable.GetVariableFromName(iVarName, "0")
        If Not mVariable Is Nothing Then
            result = EditVariable(mVariable)
            If Not result Then
                mVariable = Nothing
            End If
        End If

        EditVariableByName = result

    End Function

    Public Function EditVariableByUID(ByVal iVarUID As String) As Boolean Implements ISelVariableEditor.EditVariableByUID
        Dim result As Boolean

        mVariable = QDbVariable.GetVariableFromUid(iVarUID, "0")
        If Not mVariable Is Nothing Then
            result = EditVariable(mVariable)
            ' Unlike the by-name path, mVariable is cleared only if it still holds the variable
            ' with the requested UID.
            If Not result AndAlso Not mVariable Is Nothing AndAlso mVariable.Uid = iVarUID Then
                mVariable = Nothing
            End If
        End If

        EditVariableByUID = result

    End Function

    ''' <summary>
    ''' An unknown name returns False, since the result is then never assigned; the by-UID variant
    ''' behaves the same.
    ''' </summary>
    Public Function DeleteVariableByName(ByVal iVarName As String) As Boolean Implements ISelVariableEditor.DeleteVariableByName
        Dim lVariable As QDbVariable

        lVariable = QDbVariable.GetVariableFromName(iVarName, "0")
        If Not lVariable Is Nothing Then
            DeleteVariableByName = DeleteVariable(lVariable)
        End If

    End Function

    Public Function DeleteVariableByUID(ByVal iVarUID As String) As Boolean Implements ISelVariableEditor.DeleteVariableByUID
        Dim lVariable As QDbVariable

        lVariable = QDbVariable.GetVariableFromUid(iVarUID, "0")
        If Not lVariable Is Nothing Then
            DeleteVariableByUID = DeleteVariable(lVariable)
        End If

    End Function

    ''' <summary>
    ''' Reads through the ISelVariable view of mVariable. With no current variable, strings come
    ''' back empty, flags False and the two enum outputs Nothing, which is their zero value.
    ''' </summary>
    Public Sub GetEditorResult(ByRef eVarUID As String, _
                               ByRef eVarName As String, _
                               ByRef eVarType As SELTVariableType, _
                               ByRef eVarText As String, _
                               ByRef eIsContextFree As Boolean, _
                               ByRef eParameterSelection As SELTParameterSelection, _
                               ByRef eIsDate As Boolean, _
                               ByRef eIsVersion As Boolean) _
     Implements ISelVariableEditor.GetEditorResult

        If Not mVariable Is Nothing Then
            With DirectCast(mVariable, ISelVariable)
                eVarUID = .Uid
                eVarName = .TechName
                eVarType = .VariableType
                eVarText = .LongText
                eIsContextFree = .IsContextFree
                eParameterSelection = .ParameterSelection
                eIsDate = .IsDate
                eIsVersion = .IsVersion
            End With
        Else
            eVarUID = ""
            eVarName = ""
            eVarType = Nothing
            eVarText = ""
            eIsContextFree = False
            eParameterSelection = Nothing
            eIsDate = False
            eIsVersion = False
        End If

    End Sub

End Class
