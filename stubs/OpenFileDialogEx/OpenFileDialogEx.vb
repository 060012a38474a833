''' <summary>
''' Stand-in for the MobilePractices OpenFileDialogEx control, the file and folder dialog of
''' Windows Mobile, which no package registry serves. It hands the choice on to Windows Forms' own
''' OpenFileDialog and FolderBrowserDialog, and holds only the members that the program calls.
''' </summary>
Public Class OpenFileDialogEx
    Implements System.IDisposable

    Public Text As String = String.Empty, Filter As String = "*.*", FileName As String = String.Empty, Folder As String = String.Empty
    Private ReadOnly pickFolder As Boolean

    ''' <summary>True picks a folder, otherwise a file.</summary>
    Public Sub New(Optional ByVal pickFolder As Boolean = False)
        Me.pickFolder = pickFolder
    End Sub

    Public Function ShowDialog() As DialogResult
        If pickFolder Then
            Using dlg As New FolderBrowserDialog With {.Description = Text}
                ShowDialog = dlg.ShowDialog()
                Folder = dlg.SelectedPath
            End Using
        Else
            ' The phone control takes a bare pattern such as "*.*"; Windows Forms wants "name|pattern".
            ' It opens in the current folder, the phone's root here.
            Using dlg As New OpenFileDialog With {.Title = Text, .Filter = Filter & "|" & Filter, .InitialDirectory = System.IO.Directory.GetCurrentDirectory()}
                ShowDialog = dlg.ShowDialog()
                FileName = dlg.FileName
            End Using
        End If
    End Function

    Public Sub Close()
    End Sub

    Public Sub Dispose() Implements System.IDisposable.Dispose
    End Sub
End Class
