' Lets the user pick a file, then runs the external dsk2nib tool on it from the application folder
' and reports success or failure by its exit code. OPENFILE_Click stores the chosen path in Subor,
' which GO_Click needs before it will run. After each run, GO_Click clears the selection whatever
' the result.
Imports System

Public Class Form1

    ''' <summary>
    ''' Full path of the chosen file; an empty value means no file is selected.
    ''' </summary>
    Dim Subor As String = ""
    Dim Cesta As String = ""
    Private Sub GO_Click(sender As Object, e As EventArgs) Handles GO.Click
        If (Subor = "") Then
            MessageBox.Show("No file selected!")
        Else
            ' The path is wrapped in quotes so that a path containing spaces reaches the tool as
            ' one argument.
            Dim Info As New ProcessStartInfo("dsk2nib", ControlChars.Quote & Subor & ControlChars.Quote)
            Info.WorkingDirectory = Application.StartupPath
            Info.UseShellExecute = False
            Info.CreateNoWindow = True

            Dim Converter As Process = Process.Start(Info)
            ' Waiting blocks the form until the tool exits, and ExitCode can only be read after
            ' that.
            Converter.WaitForExit()
            Subor = ""
            OpenFileDialog.FileName = ""
            Filename.Text = "No file selected"

            If (Converter.ExitCode = 0) Then
                MessageBox.Show("File converted!")
            Else
                MessageBox.Show("Conversion failed!")
            End If
        End If
    End Sub

    Private Sub OPENFILE_Click(sender As Object, e As EventArgs) Handles OPENFILE.Click
        On Error Resume Next
        Dim i As Integer
        Subor = ""
        OpenFileDialog.FileName = ""
        OpenFileDialog.ShowDialog()
        ' If the dialog is cancelled, FileName stays empty, so Subor stays empty and the label is
        ' not changed.
        Subor = OpenFileDialog.FileName
        ' Scan back to the last folder separator (a backslash on Windows); e.g. "C:\img\a.dsk" gives i = 7, so Cesta is "C:\img\"
        ' and the label shows "a.dsk".
        For i = Len(Subor) To 0 Step -1
            If (Mid(Subor, i, 1)) = IO.Path.DirectorySeparatorChar Then Exit For
        Next i
        Cesta = Mid(Subor, 1, i)
        If Not (Subor = "") Then Filename.Text = Mid(Subor, i + 1, Len(Subor))
    End Sub
End Class
