Option Strict On
Option Explicit On

Namespace BExControls

    Public Class BExBCValidateInput

        ''' <summary>
        ''' validates the input of all the children recursively that implement <see cref="IBExBCValidateInput"/>
        ''' </summary>
        ''' <param name="iParentControl">parent control</param>
        ''' <param name="iFirst"> stops validation after the first error</param>
        ''' <returns>TRUE if valid/FALSE if not</returns>
        Public Shared Function ValidateInputChildren( _
            ByVal iParentControl As System.Windows.Forms.Control, _
            Optional ByVal iFirst As Boolean = True) As Boolean

            ' Children are checked depth-first in Controls order; a parent without children counts
            ' as valid.
            Dim lKidCtl As Control
            Dim lResult As Boolean = True

            For Each lKidCtl In iParentControl.Controls
                If TypeOf (lKidCtl) Is IBExBCValidateInput Then
                    ' And does not short-circuit, so with iFirst False every implementing control
                    ' still runs ValidateInput after an earlier failure.
                    lResult = lResult And CType(lKidCtl, IBExBCValidateInput).ValidateInput()
                    If iFirst And Not lResult Then Return False
                End If

                ' Recursion runs for every child, so the descendants of a validating control are
                ' checked too.
                lResult = lResult And ValidateInputChildren(lKidCtl, iFirst)
                If iFirst And Not lResult Then Return False
            Next

            Return lResult
        End Function
    End Class

End Namespace
