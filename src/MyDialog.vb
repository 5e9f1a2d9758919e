Imports System.Windows.Forms

Module MyDialog
    ''' <summary>
    ''' Returns the chosen path, or "" when the dialog returns Cancel. IDir gets the chosen file's
    ''' folder only after a non-Cancel result, so the caller can pass the same variable on the next
    ''' call. FlgExt False allows names of files that do not exist yet.
    ''' </summary>
    Public Function OpenFile(Obj As OpenFileDialog, Optional Filter As String = "", _
                             Optional ByRef IDir As String = "", _
                             Optional IFile As String = "", Optional FlgExt As Boolean = True) As String
        With Obj
            ' An empty Filter leaves the dialog's current filter as it is, so a reused dialog
            ' keeps its last filter.
            If Filter <> "" Then
                .Filter = Filter
            End If

            .FileName = IFile
            .CheckFileExists = FlgExt

            If IDir <> "" Then
                .InitialDirectory = IDir
            End If

            If .ShowDialog() = DialogResult.Cancel Then
                Return ""
            End If

            IDir = IO.Path.GetDirectoryName(.FileName)
            Return .FileName
        End With
    End Function

    ''' <summary>
    ''' Same rules as OpenFile, but without the file-exists check.
    ''' </summary>
    Public Function OpenSave(Obj As SaveFileDialog, Optional Filter As String = "", _
                             Optional ByRef IDir As String = "", _
                             Optional IFile As String = "") As String
        With Obj
            If Filter <> "" Then
                .Filter = Filter
            End If

            .FileName = IFile

            If IDir <> "" Then
                .InitialDirectory = IDir
            End If

            If .ShowDialog() = DialogResult.Cancel Then
                Return ""
            End If

            IDir = IO.Path.GetDirectoryName(.FileName)
            Return .FileName
        End With
    End Function

    ''' <summary>
    ''' Returns "" for any result other than OK.
    ''' </summary>
    Public Function OpenFolder(Dsc As String, StartPath As String, _
                               Optional RootFolder As Environment.SpecialFolder = Environment.SpecialFolder.DesktopDirectory, _
                               Optional FlgNew As Boolean = True) As String
        Dim Obj As New FolderBrowserDialog

        Obj.Description = Dsc
        Obj.RootFolder = RootFolder
        Obj.SelectedPath = StartPath
        Obj.ShowNewFolderButton = FlgNew

        Dim ret As DialogResult = Obj.ShowDialog()
        Obj.Dispose()

        Select Case ret
            Case DialogResult.OK
                Return Obj.SelectedPath
            Case Else
                Return ""
        End Select
    End Function
End Module
