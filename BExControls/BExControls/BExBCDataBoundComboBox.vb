' A ComboBox bound to a DataTable or DataView, read and set through a key from its value column.
' SelectedKey returns the selected value, or the typed text when no value is selected. Setting it
' looks the key up with a row filter, finds that row's position in the bound order and selects
' that index. A key with no matching row becomes the text, and without a data source the text is
' set directly. With a data source of another type, or with no ValueMember, setting does nothing.
Imports System.Drawing.Design

Namespace BExControls
''' <summary>
''' Data Bound Combo box, that provides a keyValue pair.
''' Mostly used in dialogs to show locales, display options, ....
''' In case of the View Controls Options, yes_no values are displayed here too
''' </summary>
''' <remarks></remarks>
Public Class BExBCDataBoundComboBox
    Inherits System.Windows.Forms.ComboBox
    Implements IBExBCHighlightControl

    'standard hope this will workout: DataBound Combo
    'datasource, displaymember, valuemember

    Protected mSettingText As Boolean = False
    Public Sub New()
        MyBase.New()
    End Sub

    Public Overloads Property SelectedKey() As String
        Get
            If Me.SelectedValue Is Nothing Then
                SelectedKey = Me.Text
            Else
                SelectedKey = Me.SelectedValue
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.DataSource Is Nothing AndAlso Not (Value Is Nothing) Then
                ' Reading Handle creates the window if it does not exist yet; the value itself is
                ' not used.
                Dim lHandle As IntPtr = Me.Handle
                If TypeOf Me.DataSource Is System.Data.DataTable AndAlso Me.ValueMember <> String.Empty Then
                    ' An apostrophe in the key is doubled by the Replace below, so the filter stays
                    ' valid.
                    ' Only ExecutionEngineException is caught; other errors from Select reach the
                    ' caller.
                    Try
                        Dim lDt As System.Data.DataTable
                        lDt = CType(Me.DataSource, System.Data.DataTable)

                        Dim lDr() As System.Data.DataRow

                        lDr = lDt.Select(Me.ValueMember & "=" & "'" & Value.Replace("'", "''") & "'")
                        ' When several rows share the key, only the first match is used.
                        If lDr.GetLength(0) > 0 Then
                            Dim lItemIndex As Integer = 0
                            ' Counts rows in table order up to the match: keys A, B, C with Value
                            ' "B" stop at B with lItemIndex 1.
                            For Each Dr As System.Data.DataRow In lDt.Rows
                                If Dr Is lDr(0) Then Exit For
                                lItemIndex += 1
                            Next

                            Me.BeginUpdate()
                            Me.Refresh()
                            Me.EndUpdate()
                            ' DoEvents runs queued window messages here, so other UI handlers may
                            ' execute before the index is set.
                            Application.DoEvents()
                            ' mSettingText is true only while this assignment runs, and any
                            ' exception from it is swallowed, leaving the previous selection in
                            ' place.
                            If Not Me.Items Is Nothing AndAlso Me.Items.Count <> 0 Then : mSettingText = True
                                Try
                                    Me.SelectedIndex = lItemIndex
                                Catch ex As Exception
                                End Try
                                mSettingText = False
                            End If
                        Else
                            Me.Text = Value
                            BExTrace.WriteLine("Set Manually as Text : " & Me.Text & " / " & Me.SelectedKey)
                        End If
                        BExTrace.WriteLine("Post Set : " & Me.Text & " / " & Me.SelectedKey)
                    Catch lEx As ExecutionEngineException
                    End Try

                ElseIf TypeOf Me.DataSource Is System.Data.DataView AndAlso Me.ValueMember <> String.Empty Then
                    Try
                        Dim lDv As System.Data.DataView
                        lDv = CType(Me.DataSource, System.Data.DataView)


                        Dim lDr() As System.Data.DataRow
                        Dim lI As Integer
                        ' Searches the underlying table, so a row hidden by the view's filter can
                        ' still match.
                        lDr = lDv.Table.Select(Me.ValueMember & "='" & Value.Replace("'", "''") & "'")
                        If lDr.GetLength(0) > 0 Then
                            Dim lItemIndex As Integer = 0

                            For lI = 0 To lDv.Count - 1
                                Dim lDrv As System.Data.DataRowView = lDv(lI)
                                If lDrv.Row Is lDr(0) Then Exit For
                                lItemIndex += 1
                            Next
                            ' Counts in view order, and after Exit For lI is the match's position;
                            ' if the matching row is filtered out of the view, lI ends at
                            ' lDv.Count, the assignment below throws, and the Catch leaves the
                            ' selection unchanged.
                            lItemIndex = lI
                            Me.BeginUpdate()
                            Me.Refresh()
                            Me.EndUpdate()
                            Application.DoEvents()
                            If Not Me.Items Is Nothing AndAlso Me.Items.Count <> 0 Then : mSettingText = True
                                Try
                                    Me.SelectedIndex = lItemIndex
                                Catch ex As Exception
                                End Try
                                mSettingText = False
                            End If
                        Else
                            Me.Text = Value
                            BExTrace.WriteLine("Set Manually as Text : " & Me.Text & " / " & Me.SelectedKey)
                        End If
                        BExTrace.WriteLine("Post Set : " & Me.Text & " / " & Me.SelectedKey)
                    Catch lEx As ExecutionEngineException
                    End Try

                End If
            Else
                ' Logs the text and key as they stand before the assignment below.
                BExTrace.WriteLine("Post Direct Set : " & Me.Text & " / " & Me.SelectedKey)

                Me.Text = Value
            End If
        End Set
    End Property

#Region "Iccessibility functions"
    Dim mGUID As String
    Public Sub HighLight(ByVal iHighLightStyle As IBExBCHighlightControl.BExBCHighLightStyle) Implements IBExBCHighlightControl.HighLight
        ' Uses the same lazy identifier as the check box: it is made on the first highlight, then
        ' reused.
        If mGUID = String.Empty Then mGUID = BExGUID.GetGuid25
        BExBCHighLight.Highlight(Me, iHighLightStyle, mGUID)
    End Sub

#End Region
End Class

End Namespace
