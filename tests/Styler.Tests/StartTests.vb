Public Class StartTests
    <Fact>
    Public Sub MainWindowOpensWithItsTabsAndLists()
        Dim form = OpenStyler()
        Try
            Assert.Equal({"TPfolder", "TPsystem", "TPshell"}, form.TC1.TabPages.Cast(Of TabPage)().Select(Function(page) page.Name))
            Assert.Equal(6, form.ILsmall.Images.Count)
            Assert.Equal(37, form.LVshell1.Items.Count)
            Assert.Equal(37, form.ILshell1.Images.Count)
            Assert.False(form.ET.SelectedItem.IsFileSystem)
            Assert.False(form.Butsave.Enabled)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SecondLaunchHandsOffToTheRunningCopy()
        Dim launch As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Styler.exe") & """") With {.UseShellExecute = False}
        Using first As Process = Process.Start(launch)
            Try
                Threading.Thread.Sleep(5000)
                Using second As Process = Process.Start(launch)
                    Assert.True(second.WaitForExit(30000), "the second launch kept running")
                    Assert.Equal(0, second.ExitCode)
                End Using
                Assert.False(first.HasExited, "the running copy ended")
            Finally
                If Not first.HasExited Then first.Kill()
            End Try
        End Using
    End Sub
End Class
