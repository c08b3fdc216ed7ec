Imports Microsoft.Win32

Public Class Shell32Tests
    Const ShellIcons As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\Shell Icons"

    <Fact>
    Public Sub SelectingOnEitherSideSelectsTheSameIndexAndShowsTheReplacement()
        Dim icon As String = Path.Combine(DataFolder, "red.ico")
        Registry.LocalMachine.CreateSubKey(ShellIcons).SetValue("5", icon)
        Dim form = OpenStyler()
        Try
            form.TC1.SelectedTab = form.TPshell
            Assert.Equal(37, form.LVshell2.Items.Count)
            Assert.Equal(icon, form.LVshell2.Items(5).SubItems(1).Text)
            Assert.Equal("", form.LVshell2.Items(4).SubItems(1).Text)

            form.LVshell1.Items(5).Selected = True
            Assert.True(form.LVshell2.Items(5).Selected)
            Assert.Equal(icon, form.TBshell1.Text)

            form.LVshell2.Items(4).Selected = True
            Assert.True(form.LVshell1.Items(4).Selected)
            Assert.Equal("", form.TBshell1.Text)
        Finally
            form.Close()
            Registry.LocalMachine.CreateSubKey(ShellIcons).DeleteValue("5", False)
        End Try
    End Sub
End Class
