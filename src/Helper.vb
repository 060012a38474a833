' Builds a screen-fitted PNG splash image from a picture file, and reads or writes the splash
' bitmap path and timeout values under the machine-wide Software\Microsoft\Splash Screen registry
' key. CreateSplashFromFile picks a canvas size from the primary screen's shape via IsSquare and
' IsPortrait, letterboxes the picture onto it with ScaleBitmap, and saves it under the source's
' base name with a .png extension. Each registry method opens the key with CreateSubKey, which
' creates it if absent, then closes it and returns the value read back as a string. The path that
' ReSetSplashValues writes is fixed per instance by the dpi passed to the constructor.
Imports System.IO

Imports Microsoft.Win32

Public Class Helper
    ''' <summary>
    ''' Replaced by the constructor, so every instance holds a dpi-specific path, e.g. dpi 192 gives
    ''' \Windows\welcomehead.192.png.
    ''' </summary>
    Public ReadOnly SCREEN_PATH As String = String.Empty

    ''' <summary>
    ''' Fits src inside dest while keeping its aspect ratio, centring it and leaving black bars on
    ''' the unused sides; the / operator is floating division, so integer sizes don't truncate the
    ''' ratios.
    ''' </summary>
    Public Sub ScaleBitmap(ByRef dest As Bitmap, src As Bitmap)
        Dim destRect As New Rectangle With {.Size = New Size(dest.Width, dest.Height)}
        Using g As Graphics = Graphics.FromImage(dest)
            ' The whole canvas is filled first so that whatever the picture doesn't cover stays
            ' black.
            g.FillRectangle(Brushes.Black, destRect)
            Dim srcRect As New Rectangle With {.Width = src.Width, .Height = src.Height}
            Dim srcAspectRatio As Single = (src.Width / src.Height)
            Dim destAspectRatio As Single = (dest.Width / dest.Height)

            ' A wider source fills the full width and is centred vertically. Example: src
            ' 2000x1000 (ratio 2) into dest 1000x1000 (ratio 1) gives width 1000, height 500 and Y
            ' 250.
            If srcAspectRatio > destAspectRatio Then
                destRect.Width = dest.Width
                destRect.Height = dest.Width / srcAspectRatio
                destRect.X = 0
                destRect.Y = (dest.Height - destRect.Height) / 2
            Else
                destRect.Height = dest.Height
                destRect.Width = dest.Height * srcAspectRatio
                destRect.X = (dest.Width - destRect.Width) / 2
                destRect.Y = 0
            End If

            g.DrawImage(src, destRect, srcRect, GraphicsUnit.Pixel)

            ' Bitmap is a reference type, so this disposes the caller's image object as well; it
            ' can't be drawn after this call.
            src.Dispose()
            src = Nothing
        End Using
    End Sub

    ''' <summary>
    ''' Removes each listed extension wherever it appears in the name, matching case-sensitively
    ''' under Replace's default binary comparison, so photo.jpg becomes photo but PHOTO.JPG is left
    ''' unchanged.
    ''' </summary>
    Private Function CleanNameForSave(fname As String) As String
        Return Replace(Replace(Replace(Replace(Replace(fname, ".jpg", ""), ".jpeg", ""), ".gif", ""), ".tif", ""), ".png", "")
    End Function

    Public Function IsSquare() As Boolean
        Dim sBounds As Rectangle = Screen.PrimaryScreen.Bounds
        If sBounds.Height = Screen.PrimaryScreen.Bounds.Width Then
            Return True
        End If
        Return False
    End Function

    Public Function IsPortrait() As Boolean
        Dim sBounds As Rectangle = Screen.PrimaryScreen.Bounds
        If sBounds.Height > Screen.PrimaryScreen.Bounds.Width Then
            Return True
        End If
        Return False
    End Function

    Public Function CreateSplashFromFile(fname As String, splashDirectory As String) As String
        Dim splashPath As String = String.Empty

        Dim splashName As String = Path.GetFileName(fname)

        'shrink
        Dim picture As Image = New Bitmap(fname)
        Dim bmp As Bitmap

        Dim scrnHeight As Integer = Screen.PrimaryScreen.Bounds.Height
        Dim scrnWidth As Integer = Screen.PrimaryScreen.Bounds.Width

        ' Canvas sizes for a 1080x1920 portrait screen: a landscape picture gets 1920x1920 and a
        ' portrait picture 1080x1920. On a 1920x1080 landscape screen, a landscape picture gets
        ' 1920x1920 and a portrait one 1080x1920.
        If Not IsSquare() Then
            If IsPortrait() Then
                'do portrait
                If picture.Width >= picture.Height Then
                    bmp = New Bitmap(scrnHeight, scrnHeight)
                Else
                    bmp = New Bitmap(scrnWidth, scrnHeight)
                End If
            Else
                'do landscape
                If picture.Width >= picture.Height Then
                    bmp = New Bitmap(scrnWidth, scrnWidth)
                Else
                    bmp = New Bitmap(scrnHeight, scrnWidth)
                End If
            End If
        Else
            'ignore just default bmp
            bmp = New Bitmap(scrnHeight, scrnHeight)
        End If

        ScaleBitmap(bmp, picture)

        picture.Dispose()
        picture = Nothing

        ' The output is always PNG, so C:\pics\beach.jpg with directory D:\out becomes
        ' D:\out\beach.png.
        splashPath = Path.Combine(splashDirectory, CleanNameForSave(splashName) & ".png")
        ' Finally releases the canvas even when Save throws, e.g. because the directory doesn't
        ' exist.
        Try
            bmp.Save(splashPath, System.Drawing.Imaging.ImageFormat.Png)
        Finally
            bmp.Dispose()
            bmp = Nothing
        End Try
        Return splashPath
    End Function

    ''' <summary>
    ''' GetValue returns Nothing when the value is absent, and CType passes that Nothing through, so
    ''' callers can get Nothing rather than an empty string.
    ''' </summary>
    Public Function ReadRegFileValue(keyname As String) As String
        'read path to boot.img
        'XDA thread says to look in HIVE-LOCAL_MACHINE-SOFTWARE-Microsoft-Splash Screen
        Dim key As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Microsoft\Splash Screen")

        Dim readValue As String = CType(key.GetValue(keyname), String)
        key.Close()
        key = Nothing
        Return readValue
    End Function

    Public Function ReSetSplashValues(ioMode As Boolean) As String
        'Set registry location of splash image
        Dim key As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Microsoft\Splash Screen")
        ' Both the Microsoft and carrier bitmap entries point at the same per-dpi path.
        key.SetValue("MSBitmap", SCREEN_PATH)
        key.SetValue("CarrierBitmap", SCREEN_PATH)
        Dim setIt As String = key.GetValue("MSBitmap")
        key.Close()
        key = Nothing
        Return setIt
    End Function

    Public Function ReadRegTimeout(keyname As String) As String
        'read path to boot.img
        'XDA thread says to look in HIVE-LOCAL_MACHINE-SOFTWARE-Microsoft-Splash Screen
        Dim key As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Microsoft\Splash Screen")
        Dim readValue As String = CType(key.GetValue(keyname), String)
        key.Close()
        key = Nothing
        Return readValue
    End Function

    Public Function SetRegTimeout(value As Integer, keyname As String) As String
        If IsNumeric(value) Then
            Using key As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Microsoft\Splash Screen")
                ' An Integer is stored as a DWORD; reading it back and converting gives its
                ' decimal text, e.g. 5000 becomes "5000".
                key.SetValue(keyname, value)
                Dim readValue As String = CType(key.GetValue(keyname), String)
                key.Close()
                Return readValue
            End Using
        End If
        Return "Not Set: value must be numeric"
    End Function

    Public Function SetSplashTimeouts(value As Integer) As String
        If IsNumeric(value) Then
            'Set registry location of splash image
            Dim key As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Microsoft\Splash Screen")
            key.SetValue("MSTimeout", value)
            key.SetValue("CarrierTimeout", value)
            Dim setIt As String = key.GetValue("MSTimeout")

            key.Close()
            key = Nothing
            Return setIt
        End If
        Return "Not Set: Value must be numeric"
    End Function

    Public Function ReSetSplashTimeouts() As String
        'Set registry location of splash image
        Dim key As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Microsoft\Splash Screen")
        ' Both timeouts go back to 30000, and the method returns "30000".
        key.SetValue("MSTimeout", 30000)
        key.SetValue("CarrierTimeout", 30000)
        Dim setIt As String = key.GetValue("MSTimeout")

        key.Close()
        key = Nothing
        Return setIt
    End Function


    ''' <summary>
    ''' Maps a file name to a normalized extension, ignoring case. .jpeg maps to .jpg, and a name
    ''' with none of the listed endings returns the ".poo" default.
    ''' </summary>
    Public Function CheckFile(ByRef fname As String) As String
        Dim ext As String = ".poo"
        If fname.EndsWith(".png", StringComparison.CurrentCultureIgnoreCase) Then
            ext = ".png"
        End If
        If fname.EndsWith(".bmp", StringComparison.CurrentCultureIgnoreCase) Then
            ext = ".bmp"
        End If
        If fname.EndsWith(".jpg", StringComparison.CurrentCultureIgnoreCase) Then
            ext = ".jpg"
        End If
        If fname.EndsWith(".jpeg", StringComparison.CurrentCultureIgnoreCase) Then
            ext = ".jpg"
        End If
        If fname.EndsWith(".gif", StringComparison.CurrentCultureIgnoreCase) Then
            ext = ".gif"
        End If
        If fname.EndsWith(".tif", StringComparison.CurrentCultureIgnoreCase) Then
            ext = ".tif"
        End If
        Return ext
    End Function

    Public Sub New(dpi As Integer)
        ' Sets the per-instance path that ReSetSplashValues writes to both bitmap registry values.
        SCREEN_PATH = "\Windows\welcomehead." & dpi & ".png"
    End Sub
End Class
