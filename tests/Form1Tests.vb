Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Apple_DSK2NIB
Imports Xunit

Public Class Form1Tests

    ' Answers the next modal dialog (the Open dialog or a message box) from within its own message loop.
    Private Shared Sub Answer(Reply As Action(Of Form))
        ' A Windows Forms timer ticks on the UI thread, so it keeps firing inside the modal
        ' dialog's own message loop and polls every 100 ms until a modal form is open.
        Dim Poll As New Timer With {.Interval = 100}
        AddHandler Poll.Tick, Sub()
                                  Dim Dialog = Application.OpenForms.OfType(Of Form)().FirstOrDefault(Function(f) f.Modal)
                                  If Dialog Is Nothing Then Return
                                  ' The timer is stopped before replying so that this poll answers
                                  ' exactly one dialog and cannot catch a later one.
                                  Poll.Stop()
                                  Reply(Dialog)
                              End Sub
        Poll.Start()
    End Sub

    ' Clicks a button and returns the message it shows.
    Private Shared Function Click(Window As Form, Name As String) As String
        Dim Message As String = Nothing
        Answer(Sub(Box)
                   ' This reads a non-public instance field named msgbox_text from the dialog's
                   ' form type. If that type has no such field, GetField gives Nothing and
                   ' GetValue throws.
                   Message = CStr(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box))
                   Box.Close()
               End Sub)
        ' Answer is armed before the click because PerformClick does not return until the modal
        ' box closes. By then the handler has already set Message.
        CType(Window.Controls(Name), Button).PerformClick()
        Return Message
    End Function

    Private Shared Function SelectFile(Window As Form, Optional Size As Integer = 143360) As String
        ' A fresh GUID makes each call's folder unique, so repeated selections and test runs never
        ' share files.
        Dim Folder = Path.Combine(Path.GetTempPath(), "disk images " & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Dim Dsk = Path.Combine(Folder, "game.dsk")
        ' The image is all zeros. The default 143,360 bytes is 35 × 16 × 256, the only length the
        ' converter accepts, while a smaller Size gives an image it rejects.
        File.WriteAllBytes(Dsk, New Byte(Size - 1) {})
        Answer(Sub(Dialog)
                   ' The file name box is taken to be the combo box that starts empty. First
                   ' throws if the dialog has none.
                   Dialog.Controls.OfType(Of ComboBox)().First(Function(c) c.Text = "").Text = Dsk
                   Dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
               End Sub)
        CType(Window.Controls("OPENFILE"), Button).PerformClick()
        Return Dsk
    End Function

    <Fact>
    Public Sub StartMakesForm1TheMainFormWithItsIconAndLogo()
        ' Reflection reaches the generated application class and its non-public constructor and
        ' members, and OnCreateMainForm is what assigns MainForm.
        Dim App = GetType(Form1).Assembly.GetType("Apple_DSK2NIB.My.MyApplication")
        Dim Start = Activator.CreateInstance(App, True)
        App.GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Start, Nothing)
        Dim Main = App.GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Start)
        Assert.IsType(Of Form1)(Main)
        Assert.NotNull(Main.Icon)
        Assert.NotNull(CType(Main.Controls("PictureBox1"), PictureBox).Image)
    End Sub

    <Fact>
    Public Sub SelectFileShowsTheChosenFilesName()
        Using Window As New Form1
            Window.Show()
            SelectFile(Window)
            Assert.Equal("game.dsk", Window.Controls("Filename").Text)
        End Using
    End Sub

    <Fact>
    Public Sub ConvertWritesTheNibBesideTheDskAndNeedsAFile()
        ' The test host does not run in the program's folder: the converter is found on PATH.
        Environment.SetEnvironmentVariable("PATH", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "converter") & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        Using Window As New Form1
            Window.Show()
            Dim Dsk = SelectFile(Window)
            Assert.Equal("File converted!", Click(Window, "GO"))
            ' 232,960 bytes is 35 tracks × 6,656 bytes, because the converter pads every track
            ' with sync bytes up to (track + 1) × 6,656.
            Assert.Equal(232960, New FileInfo(Path.ChangeExtension(Dsk, ".nib")).Length)
            ' A successful conversion clears the selection, so the next click on GO reports that
            ' no file is selected.
            Assert.Equal("No file selected", Window.Controls("Filename").Text)
            Assert.Equal("No file selected!", Click(Window, "GO"))
            ' The converter refuses a .dsk of the wrong size.
            Dim Truncated = SelectFile(Window, 1000)
            Assert.Equal("Conversion failed!", Click(Window, "GO"))
            ' The converter returns 1 on a wrong-size image before it writes anything, so no .nib
            ' may appear.
            Assert.False(File.Exists(Path.ChangeExtension(Truncated, ".nib")))
        End Using
    End Sub
End Class
