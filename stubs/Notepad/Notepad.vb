' Stand-in for Windows Notepad (notepad.exe), which the log-file manager starts to view a log file
' (manageLogFiles.vb). It shows the file named on its command line, read-only, in a window.
Imports System.Windows.Forms

Public Class Notepad
    Public Shared Sub Main(args As String())
        ' Like Notepad, the whole command line is the file name.
        Dim fileName As String = String.Join(" ", args)
        Dim form As New Form With {.Text = System.IO.Path.GetFileName(fileName) & " - Notepad", .Width = 900, .Height = 600}
        Dim box As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both,
                                     .WordWrap = False, .Dock = DockStyle.Fill, .Font = New System.Drawing.Font(System.Drawing.FontFamily.GenericMonospace, 10)}
        box.Text = System.IO.File.ReadAllText(fileName)
        form.Controls.Add(box)
        Application.Run(form)
    End Sub
End Class
