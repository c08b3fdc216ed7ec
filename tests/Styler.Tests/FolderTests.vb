Public Class FolderTests
    <Fact>
    Public Sub PickingAFolderShowsItsDesktopIni()
        Dim folder As String = NewFolder()
        Dim icon As String = Path.Combine(DataFolder, "red.ico"), image As String = Path.Combine(DataFolder, "blue.png")
        File.WriteAllLines(Path.Combine(folder, "desktop.ini"), {"[.ShellClassInfo]", "IconFile=" & icon, "IconIndex=0", "Infotip=Holiday photos",
                           "[{BE098140-A513-11D0-A3A4-00C04FD706EC}]", "ICONAREA_IMAGE=" & image, "IconArea_Text=0x000080FF"})
        Dim form = OpenStyler()
        Try
            SelectFolder(form, folder)
            Assert.Equal(icon & ",0", form.TBicon.Text)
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
End Class
