''' <summary>
''' Tests the undo dropdown against a controller and a minimal edited object. Editor registers
''' itself with a controller; each Edit sets the text, builds a snapshot with an operation number
''' and the description "Insert &amp;1", attaches the new text as context, raises SerializeStep and
''' saves the step through the controller. A restored step puts that context text back. NewDropdown
''' wires a new controller to an UndoDropdown on a shown form and makes three edits, giving the
''' steps "1 Insert A" to "3 Insert C". The tests press the dropdown's buttons or pick combo entries
''' and check the editor's text, the listed steps and which buttons stay enabled.
''' </summary>
Public Class UndoRedoTests

    ''' <summary>
    ''' An edited object as the designer registers it: each edit is saved as a step holding the
    ''' text, and a restored step puts that text back.
    ''' </summary>
    Private Class Editor
        Implements IUDPrimaryObject

        Public Text As String
        ''' <summary>
        ''' Set only by RegisterUDPrimaryObject, so Edit and StoreStep need registration first or
        ''' mController is Nothing.
        ''' </summary>
        Private mController As UDController
        Private mChainID As Integer

        Public Event SerializeStep(ByVal sender As Object, ByVal cArgs As UDSerializeStepEventArgs) Implements IUDPrimaryObject.SerializeStep

        Public Property ChainID() As Integer Implements IUDPrimaryObject.ChainID
            Get
                Return mChainID
            End Get
            Set(ByVal value As Integer)
                mChainID = value
            End Set
        End Property

        Public Sub RegisterUDPrimaryObject(ByVal Controller As UDController) Implements IUDPrimaryObject.RegisterUDPrimaryObject
            mController = Controller
            ' Registration goes through the shared RegisterPrimary, not through the instance
            ' stored above.
            UDController.RegisterPrimary(Me)
        End Sub

        Public Sub RaisePrimaryActivated() Implements IUDPrimaryObject.RaisePrimaryActivated
            mController.ChainActivated(Me)
        End Sub

        Public Sub StoreStep(ByVal cStep As UDSerializeStepEventArgs) Implements IUDPrimaryObject.StoreStep
            mController.SaveStep(cStep)
        End Sub

        Public Sub RaiseEventRestoreStep(ByVal iArgs As UDDeSerializeStepEventArgs) Implements IUDPrimaryObject.RaiseEventRestoreStep
            ' Reads back the context that Edit attached with AddContext, the text as it was at
            ' that step.
            Text = CStr(iArgs.GetMyContext(Me))
        End Sub

        Public Sub Edit(ByVal iText As String, ByVal iOperation As Integer, ByVal iParameter As String)
            Text = iText
            ' The parameter fills "&1", so Edit("abc", 3, "C") is listed as "3 Insert C".
            Dim lArgs As UDSerializeStepEventArgs = UDController.MakeNewSnapshot(Me, iOperation, "Insert &1", New Object() {iParameter})
            lArgs.AddContext(Me, iText)
            RaiseEvent SerializeStep(Me, lArgs)
            StoreStep(lArgs)
        End Sub
    End Class

    Private Shared Function Shown(ByVal iDropdown As UndoDropdown) As String()
        ' The combo's entries as text, newest step first.
        Return CType(iDropdown.Controls("cmbAll"), ComboBox).Items.Cast(Of Object).Select(Function(o) o.ToString).ToArray
    End Function

    Private Shared Sub Click(ByVal iDropdown As UndoDropdown, ByVal iButton As String)
        CType(iDropdown.Controls(iButton), Button).PerformClick()
    End Sub

    Private Shared Function NewDropdown(ByVal iForm As Form, ByVal iEditor As Editor) As UndoDropdown
        Dim lController As New UDController
        Dim lDropdown As New UndoDropdown
        lDropdown.Controller = lController
        iForm.Controls.Add(lDropdown)
        ' PerformClick does nothing on a button that cannot be selected, so the form must be shown
        ' before the tests click.
        iForm.Show()
        iEditor.RegisterUDPrimaryObject(lController)
        iEditor.Edit("a", 1, "A")
        iEditor.Edit("ab", 2, "B")
        iEditor.Edit("abc", 3, "C")
        Return lDropdown
    End Function

    <Fact>
    Public Sub UndoAndRedoRestoreTheStepsTheDropdownShows()
        Using lForm As New Form
            Dim lEditor As New Editor
            Dim lDropdown As UndoDropdown = NewDropdown(lForm, lEditor)
            Dim lCombo As ComboBox = CType(lDropdown.Controls("cmbAll"), ComboBox)
            Assert.Equal(New String() {"3 Insert C", "2 Insert B", "1 Insert A"}, Shown(lDropdown))
            ' Index 0 is the newest step, the current state.
            Assert.Equal(0, lCombo.SelectedIndex)

            Click(lDropdown, "btnUndo")
            Assert.Equal("ab", lEditor.Text)
            ' One undo restores step 2's text and moves the selection down to "2 Insert B".
            Assert.Equal(1, lCombo.SelectedIndex)
            Click(lDropdown, "btnUndo")
            Assert.Equal("a", lEditor.Text)
            ' The oldest step cannot be undone, so after two undos the button is disabled.
            Assert.False(lDropdown.Controls("btnUndo").Enabled)

            Click(lDropdown, "btnRedo")
            Assert.Equal("ab", lEditor.Text)
            ' Picking the top entry redoes every step up to it, here step 3.
            lCombo.SelectedIndex = 0
            Assert.Equal("abc", lEditor.Text)
            Assert.False(lDropdown.Controls("btnRedo").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub AStepSavedAfterUndoDropsTheStepsThatCouldBeRedone()
        Using lForm As New Form
            Dim lEditor As New Editor
            Dim lDropdown As UndoDropdown = NewDropdown(lForm, lEditor)
            Click(lDropdown, "btnUndo")
            Click(lDropdown, "btnUndo")
            lEditor.Edit("ax", 4, "X")
            ' Saving after two undos drops steps 2 and 3, so only the new step and step 1 remain
            ' and nothing can be redone.
            Assert.Equal(New String() {"4 Insert X", "1 Insert A"}, Shown(lDropdown))
            Assert.False(lDropdown.Controls("btnRedo").Enabled)
            Click(lDropdown, "btnUndo")
            Assert.Equal("a", lEditor.Text)
        End Using
    End Sub

End Class
