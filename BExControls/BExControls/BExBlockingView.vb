Imports System.IO
Imports System.Reflection
Namespace BExControls
''' <summary>
''' Blocking View, that is used to block the complete workbench
''' When initing in full mode it shows 'busy' and blocks as well
''' </summary>
''' <remarks></remarks>
Public Class BExBlockingView
    ''' <summary>
    ''' All state is shared, so only one view exists at a time.
    ''' </summary>
    Private Shared mStream As Stream = Nothing
    Private Shared mAssembly As [Assembly] = Nothing
    Private Shared mImage As Image = Nothing
    Private Shared mLabel As Image = Nothing
    Private Shared mContext As Context = BExControls.Context.About
    ''' <summary>
    ''' Label y offsets are 207 on the splash screen and 62 in About; text starts at x 15.
    ''' </summary>
    Private Shared mYPositionLabelSplash As Integer = 207
    Private Shared mYPositionLabelAbout As Integer = 62
    Private Shared mXPositionText As Single = 15.0
    Private Shared mYPositionTextSplash As Single = 290
    Private Shared mYPositionTextAbout As Single = 150.0
    Private Shared mForm As BExFormSplashScreen = Nothing

    ''' <summary>
    ''' {0} and {1} are the major and minor digits; {2} carries the patch and app info.
    ''' </summary>
    Private Shared mVersionText As String = "Release {0}.{1}{2}"
    Private Shared mCopyrightText1 As String = "Copyright © 1997-"
    Private Shared mCopyrightText2 As String = " Example Software Corp. All rights reserved"

    Private Shared Function VersionTextGet(ByVal iAppInfo As String) As String
        Dim lAppInfo As String
        Dim lAssembly As Assembly = Assembly.GetExecutingAssembly
        Dim lFVI As FileVersionInfo = FileVersionInfo.GetVersionInfo(lAssembly.Location)
        ' FileVersion needs at least 4 characters or Substring throws; only its first two
        ' characters are used, e.g. "7100" gives "Release 7.1".
        Dim lVersionString As String = lFVI.FileVersion.Substring(0, 4)
        Dim lPatchLevel As Integer = lFVI.FileBuildPart
        ' A FileBuildPart above 0 adds the patch, e.g. build 3 gives "Release 7.1, Patch 3".
        If lPatchLevel > 0 Then
            lAppInfo = String.Format(", Patch {0}{1}", lPatchLevel, iAppInfo)
        Else
            lAppInfo = iAppInfo
        End If
        Return String.Format(mVersionText, lVersionString.Substring(0, 1), lVersionString.Substring(1, 1), lAppInfo)
    End Function

    ''' <summary>
    ''' Overload with no version label
    ''' </summary>
    ''' <param name="iAppInfo"></param>
    ''' <remarks></remarks>
    Private Shared Sub ShowBlockingView(Optional ByVal iAppInfo As String = "")
        'set the Context
        mContext = Context.SplashScreen

        'get the image for the given context
        mImage = New System.Drawing.Bitmap(GetBExContextImage(mContext))

        ' The form is created and mIsShown set only when a background image exists.
        If Not mImage Is Nothing Then
            'Write the Version Info on the image
            AddTextToImage(String.Format("Release 2004s {0}", iAppInfo), 0)

            'Write the Copyright Info on the image
            AddTextToImage(mCopyrightText1 & System.DateTime.Now.Year.ToString & mCopyrightText2, 20)
            ' Each show replaces mForm; HideBlockingView closes only the latest one.
            mForm = New BExFormSplashScreen
            mForm.Image = mImage
            mForm.Context = mContext
            mForm.Refresh()
            mIsShown = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the blocking view
    ''' </summary>
    Public Shared Sub ShowBlockingView(ByVal iAppLabel As BExApps, Optional ByVal iAppInfo As String = "")
        HideBlockingView()
        If Not mImage Is Nothing Then mImage.Dispose()
        If Not mLabel Is Nothing Then mLabel.Dispose()

        'set the Context
        mContext = Context.SplashScreen

        'get the image for the given context
        Using lContextImage As Drawing.Image = GetBExContextImage(mContext)
            mImage = New System.Drawing.Bitmap(lContextImage)
        End Using

        'get the Image for the given application
        Using lAppImage As Drawing.Image = GetBExAppsImage(iAppLabel)
            mLabel = New System.Drawing.Bitmap(lAppImage)
        End Using
        If Not mImage Is Nothing Then
            'Write the Version Info on the image
            AddTextToImage(iAppInfo, 0)

            'Write the Copyright Info on the image
            AddTextToImage(mCopyrightText1 & System.DateTime.Now.Year.ToString & mCopyrightText2, 20)

            mForm = New BExFormSplashScreen

            'set the context of the form containing the image
            mForm.Context = mContext

            ' Without an application label, the plain background is used.
            If Not mLabel Is Nothing Then
                'did we find an image for the application
                mForm.Image = CombineImages()
            Else
                'set the Blocking View
                mForm.Image = mImage
            End If

            'do the any pending UI stuff 
            mForm.Refresh()
            mIsShown = True
        End If
    End Sub

    Public Shared Sub HideBlockingView()
        If Not mForm Is Nothing Then
            ' mIsShown is cleared only when a form was created.
            mForm.Close()
            mForm.Dispose()
            mForm = Nothing
            mIsShown = False
        End If
    End Sub
    Private Shared mIsShown As Boolean = False
    Public Shared ReadOnly Property isShown() As Boolean
        Get
            Return mIsShown
        End Get
    End Property

    ''' <summary>
    ''' Merges the Image with the label
    ''' </summary>
    ''' <returns></returns>
    Private Shared Function CombineImages() As Drawing.Bitmap

        ' Returns Nothing unless both images exist; the result is a new bitmap the size of the
        ' background.
        If mImage Is Nothing Then Return Nothing
        If mLabel Is Nothing Then Return Nothing

        'create the combined image

        Dim lCombinedImage As New Drawing.Bitmap(mImage.Width, mImage.Height)

        'create a graphics object from the combined image
        Dim g As Graphics = Graphics.FromImage(lCombinedImage)

        'draw both the images into combined image

        g.DrawImage(mImage, 0, 0)
        ' The label is drawn at x 0, at a height that depends on the context.
        If mContext = BExControls.Context.SplashScreen Then g.DrawImage(mLabel, 0, mYPositionLabelSplash)
        If mContext = BExControls.Context.About Then g.DrawImage(mLabel, 0, mYPositionLabelAbout)
        g.Dispose()

        Return lCombinedImage

    End Function

    ''' <summary>
    ''' Writes the given Text at the given coordinates in the bitmap
    ''' </summary>
    ''' <param name="iText"></param>
    ''' <param name="iOffset"></param>
    ''' <returns></returns>
    Private Shared Function AddTextToImage(ByVal iText As String, ByVal iOffset As Single) As Drawing.Bitmap
        ' Draws directly onto the shared mImage and returns it, in 8 pt black Arial; lY stays 0
        ' for any other context.
        If mImage Is Nothing Then Return Nothing
        Dim font As System.Drawing.Font = New System.Drawing.Font("Arial", 8)
        Dim brush As SolidBrush = New SolidBrush(Color.Black)
        Dim graphics As System.Drawing.Graphics
        ' Add the Version information
        Dim lText As String = iText
        Dim lX As Single = mXPositionText
        Dim lY As Single = 0.0
        If mContext = BExControls.Context.About Then lY = mYPositionTextAbout + iOffset
        If mContext = BExControls.Context.SplashScreen Then lY = mYPositionTextSplash + iOffset

        graphics = System.Drawing.Graphics.FromImage(mImage)
        graphics.DrawString(lText, font, brush, lX, lY)
        font.Dispose()
        brush.Dispose()
        graphics.Dispose()

        Return mImage

    End Function

    ''' <summary>
    ''' Retrieves the Image for the Given Application
    ''' </summary>
    ''' <param name="iApplication"></param>
    ''' <returns></returns>
    Private Shared Function GetBExAppsImage(ByVal iApplication As BExApps) As Drawing.Image
        Dim appImage As Drawing.Image = Nothing

        ' Any value outside these cases returns Nothing.
        Select Case iApplication
            Case BExApps.Analyzer
                appImage = GetImage("wdbaana.bmp")  ' analyzer application label

            Case BExApps.Browser
                appImage = GetImage("wdbabro.bmp")  ' browser application label

            Case BExApps.QueryDesigner
                appImage = GetImage("wdbaqd.bmp")  ' query designer application label

            Case BExApps.WebApplicationDesigner
                appImage = GetImage("wdbawad.bmp")  ' web application designer application label

            Case BExApps.ReportDesigner
                appImage = GetImage("wdbard.bmp")  ' report designer application label
        End Select

        Return appImage
    End Function

    ''' <summary>
    ''' Retrieves the Image for the Given Context
    ''' </summary>
    ''' <param name="iContext"></param>
    ''' <returns></returns>
    Private Shared Function GetBExContextImage(ByVal iContext As Context) As Drawing.Image
        Dim contextImage As Drawing.Image = Nothing

        Select Case iContext
            Case Context.About
                contextImage = GetImage("wdbaabout_nw.bmp")  ' spash screen context for about
            Case Context.SplashScreen
                contextImage = GetImage("wdbaspla_nw.bmp")  ' splash screen context for all applications other than about
        End Select

        Return contextImage
    End Function
    Private Shared Function GetImage(ByVal iImageName As String) As Drawing.Image
        Dim lImage As Drawing.Image = Nothing

        ' mAssembly and mStream are shared and overwritten on every call.
        mAssembly = Assembly.GetExecutingAssembly
        ' The name must match the manifest resource name exactly; a missing resource gives
        ' Nothing.
        mStream = mAssembly.GetManifestResourceStream(iImageName)
        If Not (mStream Is Nothing) Then
            Using lStreamImage As Drawing.Image = System.Drawing.Bitmap.FromStream(mStream)
                lImage = New System.Drawing.Bitmap(lStreamImage)
            End Using
            mStream.Close()
        End If

        Return lImage
    End Function

    Private Shared Function GetIcon(ByVal iIconName As String) As Drawing.Icon
        Dim lIcon As Drawing.Icon = Nothing

        mAssembly = Assembly.GetExecutingAssembly
        ' Same lookup as GetImage; a missing resource gives Nothing.
        mStream = mAssembly.GetManifestResourceStream(iIconName)
        If Not (mStream Is Nothing) Then
            lIcon = New Drawing.Icon(mStream)
            mStream.Close()
        End If

        Return lIcon
    End Function

End Class
End Namespace
