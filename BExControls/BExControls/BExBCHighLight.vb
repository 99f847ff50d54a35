Option Strict On
Option Explicit On

Namespace BExControls

    Public Class BExBCHighLight

        ''' <summary>
        ''' These colours also mark an existing highlight. Changing them while controls are
        ''' highlighted makes the next call store the highlight colour as the original.
        ''' </summary>
        Public Shared cHighLightColorErr As Color = Color.Red

        Public Shared cHighLightColorWarn As Color = Color.RosyBrown

        ''' <summary>Stores the old color of the highlighted controls.</summary>
        Public Shared sOldColors As New Hashtable


        ''' <summary>
        ''' Makes this control's children and all descendent controls unstyled or highlighted. The children
        ''' controls must implement <see cref="IBExBCHighlightControl"/>.
        ''' </summary>
        ''' <param name="iParentControl">Control whose children and descendents will be affected.</param>
        ''' <param name="iName">Name of the control to highlight.</param>
        ''' <param name="iFirst">if true, exits after highlighting the first child.</param>
        ''' <returns>True if child/children were highlighted, false otherwise.</returns>
        Public Shared Function HighLightChildren( _
            ByVal iParentControl As Control, _
            ByVal iName As String, _
            Optional ByVal iFirst As Boolean = True) As Boolean

            Dim lResult As Boolean = False

            Dim lKidCtl As Control

            For Each lKidCtl In iParentControl.Controls
                ' A named match gets the error style; with iFirst the depth-first search ends at
                ' the first match.
                If iName <> String.Empty AndAlso lKidCtl.Name = iName AndAlso TypeOf (lKidCtl) Is IBExBCHighlightControl Then
                    CType(lKidCtl, IBExBCHighlightControl).HighLight(IBExBCHighlightControl.BExBCHighLightStyle.Err)
                    lResult = True
                    If iFirst Then Return True
                End If

                ' An empty iName resets each implementing child it reaches to no highlight.
                If iName = String.Empty AndAlso TypeOf (lKidCtl) Is IBExBCHighlightControl Then
                    CType(lKidCtl, IBExBCHighlightControl).HighLight(IBExBCHighlightControl.BExBCHighLightStyle.None)
                End If

                If HighLightChildren(lKidCtl, iName, iFirst) Then
                    lResult = True
                    If iFirst Then Return True
                End If
            Next lKidCtl

            Return lResult
        End Function

        ''' <summary>Highlights a control or restores its original color.</summary>
        ''' <param name="iControl">Control to be highlighted.</param>
        ''' <param name="iGUID">String whose hash-code identifies the control.</param>
        ''' <param name="iHighLightStyle">Style used to highlight iControl.</param>
        ''' <remarks>Any string passed as iGUID can be used to uniquely identify a control. However, if none is passed,
        ''' iControl.Name is used instead.</remarks>
        Public Shared Sub Highlight(ByVal iControl As Control, _
            ByVal iHighLightStyle As IBExBCHighlightControl.BExBCHighLightStyle, _
            Optional ByVal iGUID As String = Nothing)

            ' sOldColors is shared by all callers, so every read and update happens under this one
            ' lock.
            SyncLock sOldColors

                ' Colours are keyed by iGUID, else by Name; with neither, nothing is stored. A
                ' control already showing a highlight colour is not saved again, so going from
                ' error to warning still restores the pre-highlight colour. A None call also
                ' re-saves the current colour.
                If iGUID <> String.Empty OrElse iControl.Name <> String.Empty Then

                    'save the old color
                    If iControl.BackColor.Equals(cHighLightColorErr) Then
                    ElseIf iControl.BackColor.Equals(cHighLightColorWarn) Then
                        'do nothing if already highlighted
                    Else
                        'store the previous backcolor of the current control

                        If iGUID <> String.Empty Then
                            'remove the previous back color from the list if it already exists
                            If sOldColors.ContainsKey(iGUID) Then sOldColors.Remove(iGUID)
                            ' Hashtable.Add throws on an existing key, hence the removal first.
                            sOldColors.Add(iGUID, iControl.BackColor)
                        Else
                            If sOldColors.ContainsKey(iControl.Name) Then sOldColors.Remove(iControl.Name)
                            sOldColors.Add(iControl.Name, iControl.BackColor)
                        End If
                    End If
                End If

                'highlight the control
                Select Case iHighLightStyle
                    Case IBExBCHighlightControl.BExBCHighLightStyle.Err
                        iControl.BackColor = cHighLightColorErr
                    Case IBExBCHighlightControl.BExBCHighLightStyle.Warn
                        iControl.BackColor = cHighLightColorWarn
                    Case IBExBCHighlightControl.BExBCHighLightStyle.None
                        ' The entry stays after restoring. Lookup tries iGUID before Name. Without
                        ' an entry, text boxes return to white, check boxes to the system control
                        ' colour, and other controls keep the highlight colour.
                        If iGUID <> String.Empty AndAlso sOldColors.ContainsKey(iGUID) Then
                            iControl.BackColor = CType(sOldColors.Item(iGUID), System.Drawing.Color)
                        ElseIf iControl.Name <> String.Empty AndAlso sOldColors.ContainsKey(iControl.Name) Then
                            iControl.BackColor = CType(sOldColors.Item(iControl.Name), System.Drawing.Color)
                        ElseIf TypeOf (iControl) Is System.Windows.Forms.TextBoxBase Then
                            iControl.BackColor = System.Drawing.Color.White
                        ElseIf TypeOf (iControl) Is CheckBox Then
                            iControl.BackColor = System.Drawing.SystemColors.Control
                        End If
                End Select

            End SyncLock

        End Sub

    End Class

End Namespace
