Namespace BExControls

    ''' <summary>
    ''' Splash screen while an application starts, and its About box, both shown in BExControls'
    ''' splash form on a blank placeholder picture with the application and version written on it.
    ''' The splash form and its Context enum are Friend in BExControls, so the form is created by
    ''' name and its Context and Image are set late-bound.
    ''' </summary>
    Public NotInheritable Class BExSplashScreen

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Values of BExControls' Friend enum Context.
        ''' </summary>
        Private Const cContextAbout As Integer = 0
        Private Const cContextSplashScreen As Integer = 1

        Private Shared sSplash As Form

        Public Shared Sub ShowSplashScreen(ByVal iApp As BExApps, ByVal iVersionInfo As FileVersionInfo, ByVal iAppInfo As String)
            HideSplashScreen()
            sSplash = NewForm(cContextSplashScreen, iApp, iVersionInfo, iAppInfo, Nothing)
            sSplash.Show()
            sSplash.Refresh()
        End Sub

        Public Shared Sub HideSplashScreen()
            If sSplash Is Nothing Then Return
            sSplash.Close()
            sSplash.Dispose()
            sSplash = Nothing
        End Sub

        Public Shared Sub ShowAboutBox(ByVal iApp As BExApps, ByVal iVersionInfo As FileVersionInfo, Optional ByVal iAppInfo As String = "", _
                                       Optional ByVal iOwner As IWin32Window = Nothing, Optional ByVal iImage As Image = Nothing)
            Using lForm As Form = NewForm(cContextAbout, iApp, iVersionInfo, iAppInfo, iImage)
                lForm.ShowDialog(iOwner)
            End Using
        End Sub

        Private Shared Function NewForm(ByVal iContext As Integer, ByVal iApp As BExApps, ByVal iVersionInfo As FileVersionInfo, _
                                        ByVal iAppInfo As String, ByVal iImage As Image) As Form
            Dim lForm As Form = CType(Activator.CreateInstance(GetType(BExApps).Assembly.GetType("dramevel.bi.et.common.BExControls.BExFormSplashScreen"), True), Form)
            Dim lImage As New Bitmap(lForm.ClientSize.Width, lForm.ClientSize.Height)
            Using lGraphics As Graphics = Graphics.FromImage(lImage), lFont As New Font("Arial", 10)
                lGraphics.Clear(Color.White)
                If Not iImage Is Nothing Then lGraphics.DrawImage(iImage, 0, 0)
                Dim lText As String = iApp.ToString
                If Not iVersionInfo Is Nothing Then lText &= vbCrLf & "Version " & iVersionInfo.FileVersion
                If Not String.IsNullOrEmpty(iAppInfo) Then lText &= vbCrLf & iAppInfo
                lGraphics.DrawString(lText, lFont, Brushes.Black, 15, 150)
            End Using
            Dim lLateBound As Object = lForm
            lLateBound.Context = iContext
            lLateBound.Image = lImage
            Return lForm
        End Function

    End Class

End Namespace
