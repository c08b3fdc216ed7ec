Imports System.Runtime.InteropServices

Public Class FolderTests
    Private ReadOnly icons As String = Path.Combine(DataFolder, "icons.exe")
    Private ReadOnly redIcon As String = Path.Combine(DataFolder, "red.ico")
    Private ReadOnly image As String = Path.Combine(DataFolder, "blue.png")

    Private Function FolderWithDesktopIni() As String
        Dim folder As String = NewFolder()
        File.WriteAllLines(Path.Combine(folder, "desktop.ini"), {"[.ShellClassInfo]", "IconFile=" & redIcon, "IconIndex=0", "Infotip=Holiday photos",
                           "[{BE098140-A513-11D0-A3A4-00C04FD706EC}]", "ICONAREA_IMAGE=" & image, "IconArea_Text=0x000080FF"})
        Return folder
    End Function

    <Fact>
    Public Sub PickingAFolderShowsItsDesktopIni()
        Dim folder As String = FolderWithDesktopIni()
        Dim form = OpenStyler()
        Try
            SelectFolder(form, folder)
            Assert.Equal(redIcon & ",0", form.TBicon.Text)
            Assert.Equal(Color.Red.ToArgb(), CType(form.PBicon.Image, Bitmap).GetPixel(16, 16).ToArgb())
            Assert.Equal("Holiday photos", form.TBtip.Text)
            Assert.Equal(image, form.TBbg.Text)
            Assert.NotNull(form.PB.Image)
            Assert.Equal(Color.FromArgb(255, 128, 0), form.PBcolor.BackColor)
            Assert.True(form.Butsave.Enabled)
            Assert.True(form.Butdel.Enabled)

            form.ET.SelectedNode = form.ET.Nodes(0)
            Assert.False(form.Butsave.Enabled)
            Assert.False(form.Butdel.Enabled)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TheChosenBackgroundImageGoesIntoTheBackgroundBox()
        Dim form = OpenStyler()
        Try
            AnswerDialog(Sub() form.Butbgsl.PerformClick(), Sub(files) ChooseFile(files, image))
            Assert.Equal(image, form.TBbg.Text)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TheChosenColourShowsInTheColourBox()
        Dim form = OpenStyler()
        Try
            Dim chosen As Color
            AnswerDialog(Sub() form.Butchangecolor.PerformClick(),
                         Sub(dialog)
                             ' A base colour swatch, as the dialog paints it.
                             Dim swatch As Control = FindControls(dialog).Where(Function(c) c.GetType().Name = "SmallColorControl").ElementAt(1)
                             chosen = swatch.GetType().GetProperty("InternalColor", Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(swatch)
                             Raise(swatch, "OnClick", EventArgs.Empty)
                             FindControls(dialog).OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                         End Sub)
            Assert.Equal(chosen.ToArgb(), form.PBcolor.BackColor.ToArgb())
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SaveWritesDesktopIniAndShowsWhatWasWritten()
        Dim folder As String = NewFolder()
        Dim form = OpenStyler()
        Try
            SelectFolder(form, folder)
            form.TBicon.Text = icons & ",2"
            form.TBtip.Text = "Holiday photos"
            form.TBbg.Text = image
            form.PBcolor.BackColor = Color.FromArgb(255, 128, 0)
            form.Butsave.PerformClick()
            Assert.Equal({"[.ShellClassInfo]", "IconFile=" & icons, "IconIndex=2", "Infotip=Holiday photos", "ConfirmFileOp=0",
                          "[{BE098140-A513-11D0-A3A4-00C04FD706EC}]", "ICONAREA_IMAGE=" & image, "IconArea_Text=0x000080FF", "Attributes=1",
                          "[ExtShellFolderViews]", "{BE098140-A513-11D0-A3A4-00C04FD706EC}={BE098140-A513-11D0-A3A4-00C04FD706EC}",
                          "{5984FFE0-28D4-11CF-AE66-08002B2E1262}={5984FFE0-28D4-11CF-AE66-08002B2E1262}"},
                         File.ReadAllLines(Path.Combine(folder, "desktop.ini"), Text.Encoding.Unicode))
            Assert.Equal(icons & ",2", form.TBicon.Text)
            Assert.Equal(Color.Magenta.ToArgb(), CType(form.PBicon.Image, Bitmap).GetPixel(16, 16).ToArgb())
            Assert.Equal(Color.FromArgb(255, 128, 0), form.PBcolor.BackColor)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DeleteRemovesDesktopIniAndShowsEmptySettings()
        Dim folder As String = FolderWithDesktopIni()
        Dim form = OpenStyler()
        Try
            SelectFolder(form, folder)
            form.Butdel.PerformClick()
            Assert.False(File.Exists(Path.Combine(folder, "desktop.ini")))
            Assert.Equal("", form.TBicon.Text)
            Assert.Null(form.PBicon.Image)
            Assert.Equal("", form.TBtip.Text)
            Assert.Equal("", form.TBbg.Text)
            Assert.Null(form.PB.Image)
            Assert.Equal(Color.Black, form.PBcolor.BackColor)
        Finally
            form.Close()
        End Try
    End Sub

    Declare Function dup Lib "libc" (ByVal fd As Integer) As Integer
    Declare Function dup2 Lib "libc" (ByVal fd As Integer, ByVal fd2 As Integer) As Integer
    Declare Function close Lib "libc" (ByVal fd As Integer) As Integer
    Declare Ansi Function open Lib "libc" (ByVal path As String, ByVal flags As Integer) As Integer

    <Fact>
    Public Sub OpenAsksExplorerToShowTheFolder()
        Const OpenForWriting As Integer = 1
        Dim folder As String = NewFolder(), output As String = Path.GetTempFileName()
        Dim form = OpenStyler()
        Dim standardOutput As Integer = dup(1), log As Integer = open(output, OpenForWriting)
        Try
            SelectFolder(form, folder)
            ' The Explorer stand-in writes to the standard output that it inherits: the log, here.
            dup2(log, 1)
            form.Butopen.PerformClick()
        Finally
            dup2(standardOutput, 1)
            close(log)
            close(standardOutput)
            form.Close()
        End Try
        Dim deadline As Date = Date.Now.AddSeconds(30)
        While File.ReadAllText(output) = "" AndAlso Date.Now < deadline
            Threading.Thread.Sleep(100)
        End While
        Assert.Equal("explorer.exe ,/select , " & folder, File.ReadAllText(output).Trim())
    End Sub

    <Fact>
    Public Sub HelpShowsTheHelpText()
        Dim form = OpenStyler()
        Try
            Assert.Equal("Để thấy được sự thay đổi biểu tượng ổ đĩa , bạn cần Start services 'Shell Hardware Detection'" & vbCrLf &
                         "Nếu Icon không hiện đúng , bạn cần Rebuild Icon Cache", ReadMessage(Sub() form.Buthelp.PerformClick()))
        Finally
            form.Close()
        End Try
    End Sub
End Class
