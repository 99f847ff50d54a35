Imports System.Xml
Imports System


''' <summary>
''' Implemented by configuration forms; MaintainItem edits cItemTagNode using the given services
''' provider.
''' </summary>
Public Interface IWADHostedForm
    ''' <summary>
    ''' Occurs, when the form should be updated (e.g. new tagnode)
    ''' </summary>
    ''' <param name="cItemTagNode">The corresponding itemtagnode</param>
    ''' <param name="iLibItemTagNode">The ltemtagnode from the library item - may be nothing</param>
    ''' <param name="iServicesProvider">- allow the forms to obtain data provider </param>
    ''' <returns>Dialogresult</returns>
    ''' <remarks>If iLibItemTagNode is nothing, it is assumed that the user do not want to change any more.</remarks>
    Function MaintainItem(ByVal cItemTagNode As XmlElement, ByVal iLibItemTagNode As XmlElement, ByVal iServicesProvider As IWADHostServicesProvider, Optional ByVal iIsLibItem As Boolean = False) As EnumMaintainItemRc

    ''' <summary>
    ''' The values equal the Windows Forms DialogResult values, so results convert to and from
    ''' DialogResult directly.
    ''' </summary>
    Enum EnumMaintainItemRc
        OK = System.Windows.Forms.DialogResult.OK
        CANCEL = System.Windows.Forms.DialogResult.Cancel
    End Enum
End Interface
