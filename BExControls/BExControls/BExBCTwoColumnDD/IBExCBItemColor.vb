' Declares a settable background color for a combo-box item.
Namespace BExControls.BExBCTwoColumnDD
Public Interface IBExCBItemColor
    Property BackColor() As System.Drawing.Color
End Interface
End Namespace
