Public Class Shell32Tests
    Private ReadOnly redIcon As String = Path.Combine(DataFolder, "red.ico")

    Private Function OpenShellTab() As Global.Styler.Styler
        Dim form = OpenStyler()
        form.TC1.SelectedTab = form.TPshell
        Return form
    End Function

    <Fact>
    Public Sub SelectingOnEitherSideSelectsTheSameIndexAndShowsTheReplacement()
        ShellIcons().SetValue("5", redIcon)
        Dim form = OpenShellTab()
        Try
            Assert.Equal(37, form.LVshell2.Items.Count)
            Assert.Equal(redIcon, form.LVshell2.Items(5).SubItems(1).Text)
            Assert.Equal("", form.LVshell2.Items(4).SubItems(1).Text)

            form.LVshell1.Items(5).Selected = True
            Assert.True(form.LVshell2.Items(5).Selected)
            Assert.Equal(redIcon, form.TBshell1.Text)

            form.LVshell2.Items(4).Selected = True
            Assert.True(form.LVshell1.Items(4).Selected)
            Assert.Equal("", form.TBshell1.Text)
        Finally
            form.Close()
            ShellIcons().DeleteValue("5", False)
        End Try
    End Sub

    <Fact>
    Public Sub APathReplacesOneIconAndAnEmptyPathOrDefaultRemovesIt()
        Dim form = OpenShellTab()
        Try
            Dim item As ListViewItem = form.LVshell2.Items(3)
            item.Selected = True
            form.TBshell2.Text = redIcon
            form.Butshellok.PerformClick()
            Assert.Equal(redIcon, ShellIcons().GetValue("3"))
            Assert.Equal(redIcon, item.SubItems(1).Text)
            Assert.Equal("3", item.ImageKey)
            Assert.True(form.ILshell2.Images.ContainsKey("3"))

            form.TBshell2.Text = ""
            form.Butshellok.PerformClick()
            Assert.Null(ShellIcons().GetValue("3"))
            Assert.Equal("", item.SubItems(1).Text)
            Assert.False(form.ILshell2.Images.ContainsKey("3"))

            form.TBshell2.Text = redIcon
            form.Butshellok.PerformClick()
            form.Butshelldel.PerformClick()
            Assert.Null(ShellIcons().GetValue("3"))
            Assert.Equal("", item.SubItems(1).Text)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ResetAllRemovesEveryShellIconsValue()
        ShellIcons().SetValue("3", redIcon)
        ShellIcons().SetValue("40", redIcon)
        Dim form = OpenShellTab()
        Try
            Assert.Equal(redIcon, form.LVshell2.Items(3).SubItems(1).Text)
            ClickLink(form.LLbshelldf)
            Assert.Empty(ShellIcons().GetValueNames())
            Assert.All(form.LVshell2.Items.Cast(Of ListViewItem)(), Sub(item) Assert.Equal("", item.SubItems(1).Text))
            Assert.Equal(0, form.ILshell2.Images.Count)
        Finally
            form.Close()
        End Try
    End Sub
End Class
