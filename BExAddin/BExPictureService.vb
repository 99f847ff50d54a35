' Exports a fixed list of images from BExSharedImageList to files in the BExConnect.Temp folder,
' and converts images to COM IPictureDisp objects. The shared constructor goes through the list
' once per load via AddPictureToDictionary and SavePictureToDisk, skipping files that already
' exist. GetPicture takes the in-memory image and passes it through the nested AxHost subclass,
' which exposes the conversion function that AxHost keeps protected. Name returns the file name
' under which each image is stored.
Option Strict On
Imports System
Imports System.IO
Imports stdole
Imports System.Drawing
Imports System.Windows.Forms
Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.BExSharedImageList
Friend NotInheritable Class BExPictureService

    ''' <summary>
    ''' This runs on the first use of any shared member, so the first call to GetPicture, Name or
    ''' Init writes all the listed images to the temp folder before it returns.
    ''' </summary>
    Shared Sub New()
        InitiliazePictureInformation()
    End Sub

    ''' <summary>
    ''' The private constructor keeps the class from being instantiated, so all access goes through
    ''' shared members.
    ''' </summary>
    Private Sub New()

    End Sub

#Region "Fields"

    Friend Structure BExPictureInformation
        Public FileName As String
        Public Width As Integer
        Public Height As Integer
        Public InternalName As String
    End Structure


#End Region

#Region "Methods"

    ''' <summary>
    ''' Converts the image held in the shared image list, not the file written to disk, so it does
    ''' not depend on that save having succeeded.
    ''' </summary>
    Friend Shared Function GetPicture(ByVal iPicture As BExImage) As IPictureDisp
        Dim ae As New BExAxHost
        Return BExAxHost.IPictureDisp(BExSharedImageList.Image(iPicture))
    End Function

    ''' <summary>
    ''' GetIPictureDispFromPicture is a protected shared member of AxHost and can only be reached
    ''' from a derived class. This nested class re-exposes it as a public shared function. The
    ''' string passed to the base constructor is the class id that AxHost's constructor requires.
    ''' </summary>
    Private Class BExAxHost
        Inherits AxHost
        Public Sub New()
            MyBase.New("5C962D71-870D-4F50-A951-9836048CB72A")
        End Sub
        Public Shared Shadows Function IPictureDisp(ByVal Image As Image) As IPictureDisp
            Return CType(AxHost.GetIPictureDispFromPicture(Image), IPictureDisp)
        End Function
    End Class

    ''' <summary>
    ''' Only writes the image file to disk; nothing is kept in memory.
    ''' </summary>
    Private Shared Sub AddPictureToDictionary(ByVal iPicture As BExImage)
        SavePictureToDisk(iPicture)
    End Sub

    ''' <summary>
    ''' Has no body, but calling it is enough to run the shared constructor, so the image files are
    ''' written at a moment the caller chooses.
    ''' </summary>
    Public Shared Sub Init()

    End Sub

    ''' <summary>
    ''' SavePictureToDisk catches its own exceptions inside its Try, so a failing image is reported
    ''' and the list continues. This outer handler sees only what escapes, such as a failure
    ''' creating BExAxHost before that Try, and such a failure skips every image not yet written.
    ''' </summary>
    Private Shared Sub InitiliazePictureInformation()
        Try
            AddPictureToDictionary(BExImage.BEX_CAMERA)
            AddPictureToDictionary(BExImage.BEX_ANALYSIS_AXIS)
            AddPictureToDictionary(BExImage.BEX_INTERFACES)
            AddPictureToDictionary(BExImage.BEX_REFRESH)
            AddPictureToDictionary(BExImage.BEX_BOOKMARK)
            AddPictureToDictionary(BExImage.BEX_BOOKMARK_BIG)
            AddPictureToDictionary(BExImage.BEX_PUBLISH)
            AddPictureToDictionary(BExImage.BEX_NAVIGATION_PANEL)
            AddPictureToDictionary(BExImage.BEX_ADD_TO_FAVORITES)
            AddPictureToDictionary(BExImage.BEX_ADD_TO_FAVORITES_BIG)
            AddPictureToDictionary(BExImage.BEX_EDIT_FAVORITES)
            AddPictureToDictionary(BExImage.BEX_EDIT_FAVORITES_BIG)
            AddPictureToDictionary(BExImage.BEX_ADD_TO_FAVORITES_BUTTON)
            AddPictureToDictionary(BExImage.BEX_FILTER)
            AddPictureToDictionary(BExImage.BEX_FILTER_BIG)
            AddPictureToDictionary(BExImage.BEX_CALCULATED_KEY_FIGURE)
            AddPictureToDictionary(BExImage.BEX_KEY_FIGURE)
            AddPictureToDictionary(BExImage.BEX_FORMULA_VARIABLE)
            AddPictureToDictionary(BExImage.BEX_LEGEND)
            AddPictureToDictionary(BExImage.BEX_SETTINGS)
            AddPictureToDictionary(BExImage.BEX_SETTINGS_BIG)
            AddPictureToDictionary(BExImage.BEX_OPEN_WORKBOOK)
            AddPictureToDictionary(BExImage.BEX_OPEN_WORKBOOK_BIG)
            AddPictureToDictionary(BExImage.BEX_OPTIONS)
            AddPictureToDictionary(BExImage.BEX_OPTIONS_BIG)
            AddPictureToDictionary(BExImage.BEX_OPTIONS_OPTION)
            AddPictureToDictionary(BExImage.BEX_ABOUT)
            AddPictureToDictionary(BExImage.BEX_ABOUT_BIG)
            AddPictureToDictionary(BExImage.BEX_ADD_OBJECT)
            AddPictureToDictionary(BExImage.BEX_ADD_OBJECT_BUTTON)
            AddPictureToDictionary(BExImage.BEX_CHARTS)
            AddPictureToDictionary(BExImage.BEX_MAPS)
            AddPictureToDictionary(BExImage.BEX_SHOWDESIGNMODE)
            AddPictureToDictionary(BExImage.BEX_SHOWLAYOUT_HIERARCHY)
            AddPictureToDictionary(BExImage.BEX_SHOWLAYOUT_TREE)
            AddPictureToDictionary(BExImage.BEX_SHOWLAYOUT_NESTED)
            AddPictureToDictionary(BExImage.BEX_SHOWLAYOUT_HIERARCHY_NESTED)
            AddPictureToDictionary(BExImage.BEX_SHOWCONDITIONS)
            AddPictureToDictionary(BExImage.BEX_SHOWEXCEPTION)
            AddPictureToDictionary(BExImage.BEX_ENVIRONMENT_DATETIME)
            AddPictureToDictionary(BExImage.BEX_ENVIRONMENT_USER)
            AddPictureToDictionary(BExImage.BEX_ENVIRONMENT_LANGUAGE)
            AddPictureToDictionary(BExImage.BEX_ENVIRONMENT_DATA_PROVIDER)
            AddPictureToDictionary(BExImage.BEX_MODIFIED)
            AddPictureToDictionary(BExImage.BEX_INCREASING)
            AddPictureToDictionary(BExImage.BEX_DECREASING)
            AddPictureToDictionary(BExImage.BEX_EQUAL)
            AddPictureToDictionary(BExImage.BEX_INCREASE_DECIMAL_PLACES)
            AddPictureToDictionary(BExImage.BEX_DECREASE_DECIMAL_PLACES)
            AddPictureToDictionary(BExImage.BEX_EDIT_EXCEPTION)
            AddPictureToDictionary(BExImage.BEX_ALERT)
            AddPictureToDictionary(BExImage.BEX_NO_ALERT)
            AddPictureToDictionary(BExImage.BEX_EDIT_CONDITION)
            AddPictureToDictionary(BExImage.BEX_ENVIRONMENT)
            AddPictureToDictionary(BExImage.BEX_MOVE_UP)
            AddPictureToDictionary(BExImage.BEX_MOVE_DOWN)
            AddPictureToDictionary(BExImage.BEX_NOTE)
            AddPictureToDictionary(BExImage.BEX_NOTE_ADD)
            AddPictureToDictionary(BExImage.BEX_NOTE_EDIT)
            AddPictureToDictionary(BExImage.BEX_SORT_ASCENDING)
            AddPictureToDictionary(BExImage.BEX_SORT_DESCENDING)
            AddPictureToDictionary(BExImage.BEX_VARIABLE_DESIGNER)
            AddPictureToDictionary(BExImage.BEX_TEXTELEMENT_DESIGNER)
            AddPictureToDictionary(BExImage.BEX_EXCEPTION_DESIGNER)
            AddPictureToDictionary(BExImage.BEX_HOTSPOT)
            AddPictureToDictionary(BExImage.BEX_FILTER_LOCALFORMULA)
            AddPictureToDictionary(BExImage.BEX_DIR_OPEN)
            AddPictureToDictionary(BExImage.BEX_GENERAL_INFORMATION)
            AddPictureToDictionary(BExImage.BEX_FAVORITES)
            AddPictureToDictionary(BExImage.BEX_SETMUSTSELECTIONS_BUTTON)
            AddPictureToDictionary(BExImage.BEX_USER_SETTINGS)
            AddPictureToDictionary(BExImage.BEX_DELETE_ONE_CELL)
            AddPictureToDictionary(BExImage.BEX_DELETE_ROW)
            AddPictureToDictionary(BExImage.BEX_DELETE_COLUMN)
            AddPictureToDictionary(BExImage.BEX_DELETE_FREE_CHARACTERISTIC)
            AddPictureToDictionary(BExImage.BEX_ADD_ONE_CELL)
            AddPictureToDictionary(BExImage.BEX_ADD_ROW)
            AddPictureToDictionary(BExImage.BEX_ADD_COLUMN)
            AddPictureToDictionary(BExImage.BEX_ADD_FREE_CHARACTERISTIC)
            AddPictureToDictionary(BExImage.BEX_ASSIGN_MACRO)
            AddPictureToDictionary(BExImage.BEX_MACRO_MANAGER)
            AddPictureToDictionary(BExImage.BEX_DESTINATION)
            AddPictureToDictionary(BExImage.BEX_DESTINATION_SAVE)
            AddPictureToDictionary(BExImage.BEX_DESTINATION_EDIT)
            AddPictureToDictionary(BExImage.BEX_DESTINATION_DELETE)
            AddPictureToDictionary(BExImage.BEX_DESTINATION_SWITCH_ON)
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The file path is BExConnect.Temp joined with the image list's file name. An existing file is
    ''' left as it is, so a changed embedded image is not rewritten until that file is removed.
    ''' Image.Save with only a path writes the image in its own format; the file extension does not
    ''' choose the format.
    ''' </summary>
    Private Shared Sub SavePictureToDisk(ByVal iImage As BExImage)
        Dim ae As New BExAxHost
        Try
            Dim lFileName As String = FileName(iImage)
            Dim lTempFileName As String = BExConnect.Temp + "\" + lFileName
            If File.Exists(lTempFileName) Then
                Return
            End If

            Dim lImage As Image = BExSharedImageList.Image(iImage)
            ' A missing image is reported through RaiseXMessage rather than thrown, so the caller
            ' carries on with the next image.
            If lImage Is Nothing Then
                BExXMessage.RaiseXMessage(New Exception("BExPictureService.SavePictureToDisk: " + lFileName + " is not an embedded resource."))
            Else
                lImage.Save(lTempFileName)
            End If
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the same file name that SavePictureToDisk uses, so joining it to BExConnect.Temp
    ''' gives the path written there.
    ''' </summary>
    Public Shared ReadOnly Property Name(ByVal iImage As BExSharedImageList.BExImage) As String
        Get
            Return BExSharedImageList.FileName(iImage)
        End Get
    End Property

#End Region

End Class
