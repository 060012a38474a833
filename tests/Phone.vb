Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' A new stand-in phone folder for each test, laid out as stubs/phone.sh lays it out, with the
''' program started in it, and the answers that the tests give to its dialogs.
''' </summary>
Public Class Phone
    Public Const SCREEN_PATH As String = "\Windows\welcomehead.96.png", SPLASHES As String = "\My Documents\Splashes", SPLASH_KEY As String = "Software\Microsoft\Splash Screen"
    Private Shared ReadOnly root As String = Path.Combine(Path.GetTempPath(), "splscrn-tests-" & Guid.NewGuid().ToString("N"))
    Private Const HIDDEN As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    Public Shared Messages As New List(Of String)

    Shared Sub New()
        ' Read by Mono once, at the first use of HKLM in the process.
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(root, "registry"))
    End Sub

    ''' <summary>Makes the folder, empties the phone's registry values and moves into the folder.</summary>
    Public Sub New()
        Dim folder As String = Path.Combine(root, Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(folder, "\Windows\StartUp\"))
        Directory.CreateDirectory(Path.Combine(folder, SPLASHES))
        Directory.SetCurrentDirectory(folder)
        Picture(SCREEN_PATH, 240, 320, Color.Gray)
        For Each name As String In {SPLASH_KEY, "Software\SplashScreenRandomizer\Settings"}
            Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(name)
                For Each value As String In key.GetValueNames()
                    key.DeleteValue(value)
                Next
            End Using
        Next
        Messages.Clear()
    End Sub

    Public Shared Sub Picture(name As String, width As Integer, height As Integer, fill As Color)
        Using bmp As New Bitmap(width, height), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(fill)
            bmp.Save(name, If(name.EndsWith(".png"), Imaging.ImageFormat.Png, If(name.EndsWith(".bmp"), Imaging.ImageFormat.Bmp, If(name.EndsWith(".gif"), Imaging.ImageFormat.Gif, Imaging.ImageFormat.Jpeg))))
        End Using
    End Sub

    Public Shared Function Start() As Global.SplScrnRndStg.SplScrnRndStg
        Dim form As New Global.SplScrnRndStg.SplScrnRndStg()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Public Shared Function Find(Of T As Control)(form As Form, name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    Public Shared Sub Click(form As Form, name As String)
        Find(Of Button)(form, name).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Raises Click on a control that has no PerformClick, such as a link label.</summary>
    Public Shared Sub Raise(form As Form, name As String)
        GetType(Control).GetMethod("OnClick", HIDDEN).Invoke(form.Controls.Find(name, True)(0), {EventArgs.Empty})
    End Sub

    ''' <summary>The first menu item: Save on the settings form, Done on Import/Multi.</summary>
    Public Shared Sub Menu(form As Form, Optional index As Integer = 0)
        form.Menu.MenuItems(index).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>The middle pixel of a picture box, where the scaled preview always draws.</summary>
    Public Shared Function Shown(form As Form, name As String) As Color
        Return Middle(CType(Find(Of PictureBox)(form, name).Image, Bitmap))
    End Function

    Public Shared Function Middle(bmp As Bitmap) As Color
        Return bmp.GetPixel(bmp.Width \ 2, bmp.Height \ 2)
    End Function

    ''' <summary>The middle pixel of a picture file, read without keeping the file open.</summary>
    Public Shared Function Middle(name As String) As Color
        Using bmp As New Bitmap(name)
            Return Middle(bmp)
        End Using
    End Function

    ''' <summary>Colours equal within what JPEG's compression changes.</summary>
    Public Shared Function Near(a As Color, b As Color) As Boolean
        Return Math.Abs(CInt(a.R) - b.R) < 9 AndAlso Math.Abs(CInt(a.G) - b.G) < 9 AndAlso Math.Abs(CInt(a.B) - b.B) < 9
    End Function

    Public Shared Function RegValue(name As String) As Object
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(SPLASH_KEY)
            Return key.GetValue(name)
        End Using
    End Function

    ''' <summary>
    ''' Acts on the next dialog of the given type name (MessageBoxForm, DialogForm for the file and
    ''' folder dialogs, CustomScreen), from a timer that ticks inside the dialog's message loop.
    ''' </summary>
    Public Shared Sub Answer(kind As String, act As Action(Of Form))
        Dim t As New Timer With {.Interval = 150}, seen As Form = Nothing
        AddHandler t.Tick, Sub()
                               ' The dialog is answered on the tick after it first shows, once it has loaded.
                               Dim top As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                               If top.GetType().Name <> kind OrElse top IsNot seen Then
                                   seen = top
                                   Return
                               End If
                               t.Stop()
                               t.Dispose()
                               act(top)
                           End Sub
        t.Start()
    End Sub

    ''' <summary>Opens Import/Multi... from the settings form, runs act in it, then presses Done.</summary>
    Public Shared Sub Custom(form As Form, act As Action(Of Form))
        Answer("CustomScreen", Sub(custom)
                                   act(custom)
                                   Menu(custom)
                               End Sub)
        Click(form, "btnCustom")
    End Sub

    ''' <summary>Answers a message box, keeping its text in Messages.</summary>
    Public Shared Sub Reply(result As DialogResult)
        Answer("MessageBoxForm", Sub(box)
                                     For Each field As FieldInfo In box.GetType().GetFields(HIDDEN)
                                         If field.FieldType Is GetType(String) AndAlso field.GetValue(box) IsNot Nothing Then Messages.Add(CStr(field.GetValue(box)))
                                     Next
                                     box.DialogResult = result
                                 End Sub)
    End Sub

    Public Shared Sub PickFile(name As String)
        Answer("DialogForm", Sub(dialog)
                                 For Each c As Control In dialog.Controls
                                     If TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then c.Text = Path.GetFullPath(name)
                                 Next
                                 Press(dialog, "Open")
                             End Sub)
    End Sub

    ''' <summary>Picks the folder name, given to the folder dialog as its selection.</summary>
    Public Shared Sub PickFolder(name As String)
        Answer("DialogForm", Sub(dialog)
                                 Dim owner As Object = dialog.GetType().GetField("owner", HIDDEN).GetValue(dialog)
                                 CType(owner, FolderBrowserDialog).SelectedPath = Path.GetFullPath(name)
                                 Press(dialog, "OK")
                             End Sub)
    End Sub

    Private Shared Sub Press(dialog As Form, text As String)
        For Each c As Control In dialog.Controls
            If TypeOf c Is Button AndAlso c.Text = text Then CType(c, Button).PerformClick()
        Next
    End Sub
End Class
