Imports Microsoft.Win32

Public Class SystemIconsTests
    Const Classes As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Classes\CLSID\"
    Const UserClasses As String = "HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\CLSID\"
    Const RecycleBin As String = "{645FF040-5081-101B-9F08-00AA002F954E}"
    Const Unregistered As String = "{2559a1f2-21d7-11d4-bdaf-00c04f60b9f0}"
    Const ShellIconsKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\Shell Icons"

    Private ReadOnly redIcon As String = Path.Combine(DataFolder, "red.ico")

    Private Function OpenSystemTab(ByVal page As Integer) As Global.Styler.Styler
        Dim form = OpenStyler()
        form.TC1.SelectedTab = form.TPsystem
        form.TC2.SelectedIndex = page
        Return form
    End Function

    <Fact>
    Public Sub TabOneListsTheSystemItemsAndShowsTheSelectedOnesIconAndName()
        Registry.SetValue(Classes & "{21EC2020-3AEA-1069-A2DD-08002B30309D}", "LocalizedString", "Settings")
        ' A class that is not registered still gets its item, under its built-in name.
        Registry.ClassesRoot.DeleteSubKeyTree("CLSID\" & Unregistered)
        Dim form As Global.Styler.Styler = Nothing
        Assert.Null(ReadMessage(Sub() form = OpenSystemTab(0)))
        Try
            Assert.Equal({"Taskbar and Start Menu", "My Network Places", "Control Panel", "Printers and Faxes", "Search", "Help and Support",
                          "Windows Security", "Run...", "Recycle Bin", "Folder Options"}, form.LV1.Items.Cast(Of ListViewItem)().Select(Function(item) item.Text))
            form.LV1.Items(2).Selected = True
            Assert.Equal("shell32.dll,21", form.TBsysicon.Text)
            Assert.Equal("Settings", form.TBsysname.Text)
        Finally
            form.Close()
            Registry.LocalMachine.OpenSubKey("SOFTWARE\Classes\CLSID\{21EC2020-3AEA-1069-A2DD-08002B30309D}", True).DeleteValue("LocalizedString")
            Registry.ClassesRoot.CreateSubKey("CLSID\" & Unregistered).SetValue("", "Windows Security")
        End Try
    End Sub

    <Fact>
    Public Sub AnIconPathSetsTheUserOverrideAndAnEmptyBoxResetsIt()
        Dim form = OpenSystemTab(0)
        Try
            Dim bin As ListViewItem = form.LV1.Items(8)
            bin.Selected = True
            form.TBsysicon.Text = redIcon
            form.Butsysiconok.PerformClick()
            Assert.Equal(redIcon, bin.ImageKey)
            Assert.Equal(redIcon, Registry.GetValue(UserClasses & RecycleBin & "\DefaultIcon", "", Nothing))

            form.TBsysicon.Text = ""
            form.Butsysiconok.PerformClick()
            Assert.Equal("shell32.dll,31", bin.ImageKey)
            Assert.Equal("shell32.dll,31", form.TBsysicon.Text)
            Assert.Equal("shell32.dll,31", Registry.GetValue("HKEY_CLASSES_ROOT\CLSID\" & RecycleBin & "\DefaultIcon", "", Nothing))
            Assert.Null(Registry.GetValue(UserClasses & RecycleBin & "\DefaultIcon", "", Nothing))
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RenamingKeepsTheOldNameAndRestorePutsItBack()
        Dim key As String = Classes & "{0DF44EAA-FF21-4412-828E-260A8728E7F1}"
        Dim form = OpenSystemTab(0)
        Try
            form.LV1.Items(0).Selected = True
            form.TBsysname.Text = "Taskbar"
            form.Butsysnameok.PerformClick()
            Assert.Equal("Taskbar", Registry.GetValue(key, "LocalizedString", Nothing))
            Assert.Equal("Taskbar and Start Menu", Registry.GetValue(key, "-LocalizedString", Nothing))

            form.Butsysnamert.PerformClick()
            Assert.Equal("Taskbar and Start Menu", form.TBsysname.Text)
            Assert.Equal("Taskbar and Start Menu", Registry.GetValue(key, "LocalizedString", Nothing))
            Assert.Null(Registry.GetValue(key, "-LocalizedString", Nothing))

            ' A key under another hive loses its value there, and the machine's copy stays.
            Dim userKey As String = "HKEY_CURRENT_USER\Software\Classes\CLSID\{0DF44EAA-FF21-4412-828E-260A8728E7F1}"
            Registry.SetValue(userKey, "-LocalizedString", "Taskbar")
            Registry.SetValue(key, "-LocalizedString", "Taskbar")
            Global.Styler.MD.delvalue(userKey, "-LocalizedString")
            Assert.Null(Registry.GetValue(userKey, "-LocalizedString", Nothing))
            Assert.Equal("Taskbar", Registry.GetValue(key, "-LocalizedString", Nothing))

            form.TC2.SelectedIndex = 1
            Assert.False(form.Psysname.Enabled)
            form.TC2.SelectedIndex = 0
            Assert.True(form.Psysname.Enabled)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ShellAndRecycleBinIconsChangeAndGoBackToTheirDefaults()
        Dim form = OpenSystemTab(1)
        Try
            Dim arrow As ListViewItem = form.LV2.Items(2), full As ListViewItem = form.LV3.Items(1)
            form.LV2.Focus()
            arrow.Selected = True
            Assert.Equal("shell32.dll,29", form.TBsysicon.Text)
            ' The Shell Icons key may be gone by the time a change is made; it is made again.
            Registry.LocalMachine.DeleteSubKeyTree(ShellIconsKey)
            form.TBsysicon.Text = redIcon
            form.Butsysiconok.PerformClick()
            Assert.Equal(redIcon, ShellIcons().GetValue("29"))
            Assert.Equal(redIcon, arrow.ImageKey)

            form.LV3.Focus()
            Assert.Equal(0, form.LV2.SelectedItems.Count)
            full.Selected = True
            form.TBsysicon.Text = redIcon
            form.Butsysiconok.PerformClick()
            Assert.Equal(redIcon, Registry.GetValue(UserClasses & RecycleBin & "\DefaultIcon", "Full", Nothing))
            form.TBsysicon.Text = ""
            form.Butsysiconok.PerformClick()
            Assert.Equal("shell32.dll,32", Registry.GetValue(UserClasses & RecycleBin & "\DefaultIcon", "Full", Nothing))
            Assert.Equal("shell32.dll,32", full.ImageKey)

            form.LV2.Focus()
            Assert.Equal(0, form.LV3.SelectedItems.Count)
            arrow.Selected = True
            Registry.LocalMachine.DeleteSubKeyTree(ShellIconsKey)
            form.TBsysicon.Text = ""
            form.Butsysiconok.PerformClick()
            Assert.Null(ShellIcons().GetValue("29"))
            Assert.Equal("shell32.dll,29", arrow.ImageKey)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ResetAllBringsEveryItemBackAndLeavesTheTab()
        Registry.SetValue(UserClasses & "{2559a1f0-21d7-11d4-bdaf-00c04f60b9f0}\DefaultIcon", "", redIcon)
        ShellIcons().SetValue("3", redIcon)
        Registry.SetValue(UserClasses & RecycleBin & "\DefaultIcon", "Empty", redIcon)
        Dim form = OpenSystemTab(1)
        Try
            Assert.Equal(redIcon, form.LV1.Items(4).ImageKey)
            ClickLink(form.LLbreseticon)
            Assert.Equal(1, form.TC2.SelectedIndex)
            Assert.Equal("shell32.dll,-23", form.LV1.Items(4).ImageKey)
            Assert.Null(Registry.GetValue(UserClasses & "{2559a1f0-21d7-11d4-bdaf-00c04f60b9f0}\DefaultIcon", "", Nothing))
            Assert.Null(ShellIcons().GetValue("3"))
            Assert.Equal("shell32.dll,3", form.LV2.Items(4).ImageKey)
            Assert.Equal("shell32.dll,31", Registry.GetValue(UserClasses & RecycleBin & "\DefaultIcon", "Empty", Nothing))
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RebuildingTheIconCacheLeavesTheIconSizeAsItWas()
        Dim form = OpenSystemTab(0)
        Try
            ClickLink(form.LLbrbic)
            Assert.Equal("32", Registry.GetValue("HKEY_CURRENT_USER\Control Panel\Desktop\WindowMetrics", "Shell Icon Size", Nothing))
        Finally
            form.Close()
        End Try
    End Sub
End Class
