Imports System.Text
Imports TLauncher

''' <summary>
''' Drives the program's own main window in this process, as My.Application does: through the
''' default instance of FormMain, which the program's modules (LoadINI, SaveINI) also use.
''' </summary>
Friend Module Ui
    ''' <summary>
    ''' Root is resolved once, when the module is first used.
    ''' </summary>
    Public ReadOnly Root As String = FindRoot()

    Private Function FindRoot() As String
        Dim Dir As String = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
        ' Walks up from the test assembly's folder until it finds a folder that holds "stubs".
        Do Until Directory.Exists(IO.Path.Combine(Dir, "stubs"))
            Dir = IO.Path.GetDirectoryName(Dir.TrimEnd("/"c))
        Loop
        Return Dir
    End Function

    Public Function Stub(Name As String) As String
        Return IO.Path.Combine(Root, "stubs", "bin", Name)
    End Function

    Public Function OpenSettings() As FormMain
        ' After Close disposes the default instance, the next access here creates a new one. That
        ' is how a test reopens the window and reloads its settings.
        Dim Form As FormMain = TLauncher.My.MyProject.Forms.FormMain
        Form.Show()
        ' DoEvents lets the load and show handlers run before the test reads any control.
        Application.DoEvents()
        Return Form
    End Function

    Public Sub Close(Form As FormMain)
        Form.Close()
        ' DoEvents lets the closing handlers finish, including the save, before the test reads the
        ' INI.
        Application.DoEvents()
    End Sub

    Public Function IniPath() As String
        Return mCommon.DataPath & "\SYSTEM.INI"
    End Function

    Public Sub DeleteIni()
        ' InitCommon runs first because IniPath reads mCommon.DataPath.
        mCommon.InitCommon(0)
        File.Delete(IniPath())
    End Sub

    ''' <summary>
    ''' Runs Action and closes every dialog it opens with Answer. Gives the text of each dialog.
    ''' </summary>
    Public Function Answer(Result As DialogResult, Action As Action) As List(Of String)
        Dim Seen As New List(Of String)
        ' A Windows Forms timer ticks on the UI thread, so it keeps firing inside the modal loop
        ' of any dialog that Action opens.
        Dim Tick As New Timer With {.Interval = 50}
        AddHandler Tick.Tick, Sub()
                                  For Each Dialog As Form In Application.OpenForms.Cast(Of Form).ToList()
                                      ' The main window and hidden forms are skipped. A message
                                      ' dialog that has a private msgbox_text field gives that
                                      ' text; any other form gives its caption.
                                      If TypeOf Dialog Is FormMain OrElse Not Dialog.Visible Then Continue For
                                      Dim Field = Dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                      Seen.Add(If(Field Is Nothing, Dialog.Text, CStr(Field.GetValue(Dialog))))
                                      ' Setting DialogResult on a modal form closes it and hands
                                      ' Result back to the code that showed it.
                                      Dialog.DialogResult = Result
                                  Next
                              End Sub
        Tick.Start()
        Action()
        Tick.Stop()
        Return Seen
    End Function

    ''' <summary>
    ''' Runs Action and answers the file chooser it opens: types FileName and presses Open, or
    ''' presses Cancel when FileName is Nothing.
    ''' </summary>
    Public Sub ChooseFile(FileName As String, Action As Action)
        Dim Tick As New Timer With {.Interval = 200}
        AddHandler Tick.Tick, Sub()
                                  For Each Dialog As Form In Application.OpenForms.Cast(Of Form).ToList()
                                      Dim Buttons = Dialog.Controls.OfType(Of Button)().ToList()
                                      ' A file chooser is recognised by a visible "Open" button.
                                      If Not Dialog.Visible OrElse Not Buttons.Any(Function(B) B.Text = "Open") Then Continue For
                                      ' The timer stops first so the same chooser is not answered
                                      ' again on a later tick.
                                      Tick.Stop()
                                      ' The file name box is taken to be the last control whose
                                      ' exact type is ComboBox.
                                      If FileName IsNot Nothing Then Dialog.Controls.OfType(Of ComboBox)().Last(Function(C) C.GetType() Is GetType(ComboBox)).Text = FileName
                                      Dim Press = Buttons.First(Function(B) B.Text = If(FileName Is Nothing, "Cancel", "Open"))
                                      ' OnClick is protected, so it is called through reflection
                                      ' to raise Click as a real press would.
                                      GetType(Button).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Press, {EventArgs.Empty})
                                  Next
                              End Sub
        Tick.Start()
        Action()
        Tick.Stop()
    End Sub

    ''' <summary>Value of an option in a command line, such as "/id".</summary>
    Public Function Arg(CommandLine As String, Opt As String) As String
        ' The value is the word that follows the option. Because the split is on single spaces, a
        ' value containing spaces would come back cut short.
        Dim Words = CommandLine.Split(" "c).ToList()
        Return Words(Words.IndexOf(Opt) + 1)
    End Function

    ''' <summary>Reads a shell-link file: local base path, then the string data.</summary>
    Public Function ReadLink(FileName As String) As Dictionary(Of String, String)
        Dim Link As New Dictionary(Of String, String)
        Using R As New BinaryReader(File.OpenRead(FileName))
            ' The header's size field must be 0x4C. The link flags are read at 0x14.
            Assert.Equal(&H4C, R.ReadInt32())
            R.BaseStream.Position = &H14
            Dim Flags As Integer = R.ReadInt32()
            ' LinkInfo is read directly after the 0x4C-byte header, which holds only when no item
            ' ID list sits in between.
            R.BaseStream.Position = &H4C
            Dim InfoStart As Long = R.BaseStream.Position
            Dim InfoSize As Integer = R.ReadInt32()
            ' The field at offset 16 of LinkInfo is the offset of the local base path, measured
            ' from the block's start.
            R.BaseStream.Position = InfoStart + 16
            R.BaseStream.Position = InfoStart + R.ReadInt32()
            Dim Target As New List(Of Byte)
            ' The base path is a zero-terminated string in the system code page.
            Do
                Dim B As Byte = R.ReadByte()
                If B = 0 Then Exit Do
                Target.Add(B)
            Loop
            Link("Target") = Encoding.Default.GetString(Target.ToArray())
            ' StringData starts right after LinkInfo, which is why the reader jumps to InfoStart +
            ' InfoSize.
            R.BaseStream.Position = InfoStart + InfoSize
            ' StringData entries appear in this fixed order, and each is present only when its
            ' flag bit is set.
            For Each Entry In {(&H4, "Description"), (&H10, "WorkingDirectory"), (&H20, "Arguments"), (&H40, "IconLocation")}
                If (Flags And Entry.Item1) = 0 Then Continue For
                ' Each entry is a 16-bit character count followed by that many UTF-16 characters,
                ' hence the doubling to get bytes.
                Link(Entry.Item2) = Encoding.Unicode.GetString(R.ReadBytes(R.ReadInt16() * 2))
            Next
        End Using
        Return Link
    End Function
End Module
