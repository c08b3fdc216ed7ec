' Lets the user view and change icon settings in the registry and in folder desktop.ini files,
' then shows the results in list views and image lists. On Load, the form reads a language file,
' builds the image lists and fills four list areas from the registry: shell objects by CLSID in
' LV1, Shell Icons overrides in LV2, Recycle Bin icons in LV3, and every shell32.dll icon in
' LVshell1/LVshell2. Parallel lists hold each row's registry key, default icon and current icon,
' and they are indexed by the row's position in its list view. The edit handlers write to the
' registry first and then update those lists and the row's ImageKey. Images are keyed by their
' icon location string, so a location can be used directly as an ImageKey. Selecting a node in the
' ExpTree control calls detect, which reads that folder's desktop.ini (or the drive icon for a
' drive root) into the folder tab, and Butsave and Butdel rewrite it.
Imports System.IO
Imports ExpTreeLib
Imports Microsoft.Win32
Public Class Styler
    Dim read As StreamReader, write As StreamWriter
    ''' <summary>
    ''' Base path for the CLSID keys under HKLM. Appending an l(0) entry gives the key whose
    ''' LocalizedString value is read and written for an LV1 row.
    ''' </summary>
    Dim clsid As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Classes\CLSID\"
    ''' <summary>
    ''' Shown by Buthelp. loadlanguage replaces it with the line that follows the control captions
    ''' in the language file.
    ''' </summary>
    Dim help As String = "Để thấy được sự thay đổi biểu tượng ổ đĩa , bạn cần Start services 'Shell Hardware Detection'" + vbCrLf + "Nếu Icon không hiện đúng , bạn cần Rebuild Icon Cache"
    Dim listshellicon As New List(Of String)
    Dim listrecyclebin As New List(Of String)
    ''' <summary>
    ''' One writable HKCR CLSID\{id}\DefaultIcon key per LV1 row, created in loadlv1 at the same
    ''' index as the l lists. The reset branch of Butsysiconok writes default icons through it.
    ''' </summary>
    Dim listkey As New List(Of RegistryKey)
    ''' <summary>
    ''' Parallel lists indexed by LV1 row: l(0) holds the CLSID, l(1) the default icon location,
    ''' l(2) a fallback display name, and l(3) the icon location currently in effect. loadlist fills
    ''' l(0) to l(2), and loadlv1 fills l(3).
    ''' </summary>
    Dim l(3) As List(Of String)
    ''' <summary>
    ''' Value names under Shell Icons, in LV2 row order. loadlv2 reads exactly these eight, so LV2
    ''' must already contain at least eight items.
    ''' </summary>
    Dim shelliconint As Integer() = {34, 28, 29, 36, 3, 4, 0, 2}
    ''' <summary>
    ''' loadlist must run before loadlv1, which walks the l lists. Each list loader has its own Try,
    ''' so a failure in one still lets the others fill their views.
    ''' </summary>
    Private Sub FolderBG_Icon_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetProcessWorkingSetSize()
        Icon = My.Resources.Styler
        ' The default "Việt Nam" keeps the built-in captions. Any other value names a file under
        ' the Language folder.
        language = getvalue("HKEY_CURRENT_USER\Software\KN\RegToy", "Language", "Việt Nam")
        If language <> "Việt Nam" Then
            Try
                loadlanguage()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
        loadil()
        loadlist()
        Try
            loadlv1()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Try
            loadlv2()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Try
            loadlv3()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Try
            loadlvshell()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Public Sub loadlvshell()
        ' Opened read-only and never created here. When the key is absent, every LVshell2 row is
        ' left with an empty location and no image.
        Dim reg As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\Shell Icons")
        Dim index As Integer, handle As IntPtr
        If reg Is Nothing Then
            ' Enumeration stops at the first index for which ExtractIconEx returns 0 or less.
            While ExtractIconEx("Shell32.dll", index, handle, 0, 1) > 0
                ' The integer index becomes the string key, so the row text, the ImageKey and the
                ' image key all read "0", "1", and so on.
                ILshell1.Images.Add(index, Icon.FromHandle(handle))
                LVshell1.Items.Add(index).ImageKey = index
                ' Every row gets a second subitem, so later code can read SubItems(1) on any row
                ' without checking.
                LVshell2.Items.Add(index).SubItems.Add("")
                index += 1
            End While
        Else
            Dim i As ListViewItem, s As String
            While ExtractIconEx("Shell32.dll", index, handle, 0, 1) > 0
                ILshell1.Images.Add(index, Icon.FromHandle(handle))
                LVshell1.Items.Add(index).ImageKey = index
                ' Shell Icons value names are the decimal icon index. A missing value gives "".
                s = reg.GetValue(index, "")
                ' Only a location that existicon accepts gets an image. Any other row shows the
                ' index with an empty location column.
                If existicon(s) Then
                    ILshell2.Images.Add(index, geticon(s))
                    i = LVshell2.Items.Add(index)
                    i.ImageKey = index
                    i.SubItems.Add(s)
                Else
                    LVshell2.Items.Add(index).SubItems.Add("")
                End If
                index += 1
            End While
        End If
    End Sub
    ''' <summary>
    ''' Scans the language file for a [STYLER] header, discards the next line, then assigns the
    ''' following lines in order to the controls in the list and then to help. The order of lines in
    ''' the file must match that list exactly. Any exception is caught and shown by the Load
    ''' handler.
    ''' </summary>
    Public Sub loadlanguage()
        Dim read As StringReader
        read = New StringReader(IO.File.ReadAllText(My.Application.Info.DirectoryPath + "\Language\" + language + ".txt"))
nextline:
        ' The header match ignores case because the line is upper-cased. Any non-matching line
        ' loops back through the label to read the next one.
        If read.ReadLine().ToUpper = "[STYLER]" Then
            read.ReadLine()
            Dim list As Object() = {TPfolder, GBicon, GBtip, GBbg, GBcolor, Butchangecolor, TPsystem, LLbreseticon, LLbrbic, Lbsysicon, Lbshell1, Lbshell2, Lbshell3}
            For Each i In list
                ' {ENTER} tokens become CR LF, so a single file line can produce a multi-line
                ' caption.
                i.text = read.ReadLine.Replace("{ENTER}", vbCrLf)
            Next
            help = read.ReadLine.Replace("{ENTER}", vbCrLf)
            read.Close()
            ' Words shared by several forms come from MD. The same entry serves buttons of the
            ' same role, for example t(12) captions all four select buttons and BrowseIcon.Butsl.
            Dim t As String() = MD.loadgeneralword()
            OFD.Filter = t(15)
            For Each i In {Buticonsl, Butbgsl, Butopen, Butsysiconsl}
                i.Text = t(12)
            Next
            Butsave.Text = t(3)
            Butdel.Text = t(6)
            Butsysiconok.Text = t(13)
            BrowseIcon.Butok.Text = t(13)
            BrowseIcon.Butsl.Text = t(12)
            Butsysnameok.Text = t(13)
            Butsysnamert.Text = t(9)
            Butshellsl.Text = t(12)
            Butshellok.Text = t(13)
            Butshelldel.Text = t(9)
            Lbsysname.Text = t(0)
            ' The shell tab's reset link reuses the caption just loaded for LLbreseticon.
            LLbshelldf.Text = LLbreseticon.Text
        Else
            GoTo nextline
        End If
    End Sub
    ''' <summary>
    ''' Fills ILsmall under the fixed keys dir, hdd, fdd, cdr, rs and nd, and stores one shell32
    ''' icon in dficon. Only dir and hdd take the registry's DefaultIcon; the rest always use fixed
    ''' shell32 locations.
    ''' </summary>
    Private Sub loadil()
        Dim s As String
        s = getvalue("HKEY_CLASSES_ROOT\Directory\DefaultIcon", "", "")
        ' existicon guards against an empty or unresolvable registry value, so the fallback icon
        ' is used in those cases.
        If existicon(s) Then ILsmall.Images.Add("dir", geticon(s)) Else ILsmall.Images.Add("dir", geticon("Shell32.dll,4"))
        s = getvalue("HKEY_CLASSES_ROOT\Drive\DefaultIcon", "", "")
        If existicon(s) Then ILsmall.Images.Add("hdd", geticon(s)) Else ILsmall.Images.Add("hdd", geticon("Shell32.dll,8"))
        ILsmall.Images.Add("fdd", geticon("Shell32.dll,6"))
        ILsmall.Images.Add("cdr", geticon("Shell32.dll, 11"))
        ILsmall.Images.Add("rs", geticon("Shell32.dll, 7"))
        ILsmall.Images.Add("nd", geticon("Shell32.dll, 9"))
        dficon = geticon("Shell32.dll, 0")
    End Sub
    ''' <summary>
    ''' Builds l(0) to l(2) as one entry per LV1 row. The ten shell32 entries are always added. Each
    ''' later group is added only when the file named in its icon locations exists, so the row count
    ''' differs between machines. In the usual Windows "file,index" form, a negative number is a
    ''' resource ID rather than a position.
    ''' </summary>
    Private Sub loadlist()
        For i = 0 To 3
            ' Creates all four lists, including l(3), which stays empty until loadlv1 appends to
            ' it.
            l(i) = New List(Of String)
        Next
        ' All lists must stay the same length
        l(0).Add("{0DF44EAA-FF21-4412-828E-260A8728E7F1}")
        l(1).Add("shell32.dll,-40")
        l(2).Add("Taskbar and Start Menu")

        l(0).Add("{208D2C60-3AEA-1069-A2D7-08002B30309D}")
        l(1).Add("shell32.dll,17")
        l(2).Add("My Network Places")

        l(0).Add("{21EC2020-3AEA-1069-A2DD-08002B30309D}")
        l(1).Add("shell32.dll,21")
        l(2).Add("Control Panel")

        l(0).Add("{2227A280-3AEA-1069-A2DE-08002B30309D}")
        l(1).Add("shell32.dll,-138")
        l(2).Add("Printers and Faxes")

        l(0).Add("{2559a1f0-21d7-11d4-bdaf-00c04f60b9f0}")
        l(1).Add("shell32.dll,-23")
        l(2).Add("Search")

        l(0).Add("{2559a1f1-21d7-11d4-bdaf-00c04f60b9f0}")
        l(1).Add("shell32.dll,-24")
        l(2).Add("Help and Support")

        l(0).Add("{2559a1f2-21d7-11d4-bdaf-00c04f60b9f0}")
        l(1).Add("shell32.dll,-48")
        l(2).Add("Windows Security")

        l(0).Add("{2559a1f3-21d7-11d4-bdaf-00c04f60b9f0}")
        l(1).Add("shell32.dll,-25")
        l(2).Add("Run...")

        l(0).Add("{645FF040-5081-101B-9F08-00AA002F954E}")
        l(1).Add("shell32.dll,31")
        l(2).Add("Recycle Bin")

        l(0).Add("{6DFD7C5C-2451-11d3-A299-00C04F8EF6AF}")
        l(1).Add("shell32.dll,-210")
        l(2).Add("Folder Options")

        Dim fs = My.Computer.FileSystem
        ' explorer.exe is checked in the Windows directory, while the later guards check the
        ' system directory.
        If fs.FileExists(windir + "\explorer.exe") Then
            l(0).Add("{20D04FE0-3AEA-1069-A2D8-08002B30309D}")
            l(1).Add("explorer.exe,0")
            l(2).Add("My Computer")

            l(0).Add("{2559a1f4-21d7-11d4-bdaf-00c04f60b9f0}")
            l(1).Add("explorer.exe,-253")
            l(2).Add("Internet")

            l(0).Add("{2559a1f5-21d7-11d4-bdaf-00c04f60b9f0}")
            l(1).Add("explorer.exe,-254")
            l(2).Add("E-mail")
        End If

        If fs.FileExists(sysdir + "\moricons.dll") Then
            l(0).Add("{2559a1f7-21d7-11d4-bdaf-00c04f60b9f0}")
            l(1).Add("moricons.dll,-114")
            l(2).Add("Set Program Access and Defaults")
        End If

        If fs.FileExists(sysdir + "\mydocs.dll") Then
            l(0).Add("{450D8FBA-AD25-11D0-98A8-0800361B1103}")
            l(1).Add("mydocs.dll,0")
            l(2).Add("My Documents")
        End If

        If fs.FileExists(sysdir + "\main.cpl") Then
            l(0).Add("{D20EA4E1-3957-11d2-A40B-0C5020524152}")
            l(1).Add("main.cpl,9")
            l(2).Add("Fonts")

            l(0).Add("{D20EA4E1-3957-11d2-A40B-0C5020524153}")
            l(1).Add("main.cpl,10")
            l(2).Add("Administrative Tools")
        End If

        If fs.FileExists(sysdir + "\mstask.dll") Then
            l(0).Add("{D6277990-4C6A-11CF-8D87-00AA0060F5BF}")
            l(1).Add("mstask.dll,-100")
            l(2).Add("Scheduled Tasks")
        End If

        If fs.FileExists(sysdir + "\wiashext.dll") Then
            l(0).Add("{E211B736-43FD-11D1-9EFB-0000F8757FCD}")
            l(1).Add("wiashext.dll,0")
            l(2).Add("Scanners & Cameras")
        End If

        If fs.FileExists(sysdir + "\shdocvw.dll") Then
            l(0).Add("{FF393560-C2A7-11CF-BFF4-444553540000}")
            l(1).Add("shdocvw.dll,-20785")
            l(2).Add("History")
        End If

        If fs.FileExists(sysdir + "\netshell.dll") Then
            l(0).Add("{7007ACC7-3202-11D1-AAD2-00805FC1270E}")
            l(1).Add("netshell.dll,0")
            l(2).Add("Network Connections")
        End If
        fs = Nothing
    End Sub
#Region "Loadlv1"
    ''' <summary>
    ''' Opens HKCR\CLSID writable because CreateSubKey is called on it below. For each CLSID, the
    ''' name comes from the key's default value or else from l(2). The icon comes from the per-user
    ''' Explorer\CLSID override, then from HKCR DefaultIcon, then from l(1). Example: with neither
    ''' key set, the Recycle Bin row gets "shell32.dll,31".
    ''' </summary>
    Private Sub loadlv1()
        Dim clsidkey As RegistryKey = Registry.ClassesRoot.OpenSubKey("CLSID", True)
        For Each i In l(1)
            ' Preloads every default location so the reset branch of Butsysiconok can use l(1) as
            ' an ImageKey without adding it.
            ILlarge.Images.Add(i, geticon(i))
        Next
        Dim ico, sysname As String, index As Integer
        For Each i In l(0)
            ' A CLSID absent from HKCR makes OpenSubKey return Nothing; the name is then Nothing too.
            sysname = clsidkey.OpenSubKey(i)?.GetValue("")
            ' In VB, Nothing compares equal to "", so a missing key and an empty name both fall
            ' back to l(2).
            If sysname = "" Then sysname = l(2)(index)
            ' The HKCU value is read first, so a per-user override wins over HKCR.
            ico = getvalue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\CLSID\" + i + "\DefaultIcon", "", "")
            If ico = "" Then
                ico = getvalue("HKEY_CLASSES_ROOT\CLSID\" + i + "\DefaultIcon", "", "")
                If ico = "" Then ico = l(1)(index)
            End If
            'Add icon to list
            ILlarge.Images.Add(ico, geticon(ico))
            'Add item to lv1 and connect item to icon
            LV1.Items.Add(sysname).ImageKey = ico
            'add listkey
            listkey.Add(clsidkey.CreateSubKey(i + "\DefaultIcon"))
            l(3).Add(ico)
            ' The index advances in step with l(0), so l(1)(index) and l(2)(index) belong to the
            ' same CLSID.
            index += 1
        Next
    End Sub
#End Region
#Region "Loadlv2"
    ''' <summary>
    ''' Opens Shell Icons, creating the key when it is absent, as it is on a fresh Windows. Example:
    ''' shelliconint(2)=29 with no value set gives "shell32.dll,29".
    ''' </summary>
    Private Sub loadlv2()
        ' For each of the eight indexes, adds both the shell32 default and the current value to
        ' ILlarge, then points LV2 row i at the current one. Example: with no value set for 34,
        ' row 0 shows "shell32.dll,34".
        Dim s As String
        ' Creating a key under HKLM requires write access. Without it this throws, and the Load
        ' handler shows the message.
        Dim reg As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\Shell Icons")
        Dim i As Integer = 0
        Do
            ILlarge.Images.Add("shell32.dll," + CStr(shelliconint(i)), geticon("shell32.dll," + CStr(shelliconint(i))))
            ' The integer is converted to its string form as the value name.
            s = reg.GetValue(shelliconint(i), "")
            If s = "" Then s = "shell32.dll," + CStr(shelliconint(i))
            ILlarge.Images.Add(s, geticon(s))
            LV2.Items(i).ImageKey = s
            listshellicon.Add(s)
            i = i + 1
        Loop Until i > 7
    End Sub
#End Region
#Region "Loadlv3"
    ''' <summary>
    ''' Value names in the Recycle Bin DefaultIcon key, in LV3 row order. recyclebinint gives the
    ''' matching default shell32 index at the same position.
    ''' </summary>
    Dim recyclebinname As String() = {"Empty", "Full"}
    Dim recyclebinint As Integer() = {31, 32}
    Private Sub loadlv3()
        Dim i As Integer = 0
        ILlarge.Images.Add("shell32.dll,31", geticon("shell32.dll,31"))
        ILlarge.Images.Add("shell32.dll,32", geticon("shell32.dll,32"))
        Dim s, s1 As String
        For Each s1 In recyclebinname
            ' Registry.GetValue returns Nothing when the key is absent and "" when only the value
            ' is absent. Both fall through to the next source.
            s = Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\CLSID\{645FF040-5081-101B-9F08-00AA002F954E}\DefaultIcon", s1, "")
            If s = "" Then
                s = Registry.GetValue("HKEY_CLASSES_ROOT\CLSID\{645FF040-5081-101B-9F08-00AA002F954E}\DefaultIcon", s1, "")
                ' Example: with no "Full" value in either hive, s becomes "shell32.dll,32".
                If s = "" Then s = "shell32.dll," + CStr(recyclebinint(i))
            End If
            listrecyclebin.Add(s)
            ILlarge.Images.Add(s, geticon(s))
            LV3.Items(i).ImageKey = s
            i = i + 1
        Next
    End Sub
#End Region
#Region "detect"
    Public Function strip(ByVal path As String) As String
        ' Returns the text after the last backslash. With no backslash, LastIndexOf gives -1, so
        ' the whole string comes back, for example "C:\a\b.ico" gives "b.ico".
        Return path.Substring(path.LastIndexOf("\") + 1)
    End Function
    Public Function findimage(ByVal ini) As String
        Return readini(ini, "[{BE098140-A513-11D0-A3A4-00C04FD706EC}]", "ICONAREA_IMAGE", "")
    End Function
    ''' <summary>
    ''' Joins IconFile and IconIndex as "file,index", the same form geticon and the text boxes use.
    ''' Example: IconFile=x.dll with no IconIndex gives "x.dll,0". A missing IconFile gives "".
    ''' </summary>
    Public Function findicon(ByVal ini As String) As String
        Dim s As String = readini(ini, "[.ShellClassInfo]", "IconFile", ""), i As Integer = readini(ini, "[.ShellClassInfo]", "IconIndex", 0)
        If s = "" Then Return ""
        Return s + "," + CStr(i)
    End Function
    Public Function findtip(ByVal ini) As String
        Return readini(ini, "[.ShellClassInfo]", "Infotip", "")
    End Function
    Public Function findcolor(ByVal ini) As String
        ' Spaces are stripped before the text reaches getcolor.
        Return readini(ini, "[{BE098140-A513-11D0-A3A4-00C04FD706EC}]", "IconArea_Text", "").Replace(" ", "")
    End Function
    Private Sub Butopen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butopen.Click
        browse(ET.SelectedItem.Path)
    End Sub
    Private Sub Butbgsl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butbgsl.Click
        If OFD.ShowDialog() = DialogResult.Cancel Then Exit Sub
        TBbg.Text = OFD.FileName
    End Sub
    Private Sub Buticonsl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buticonsl.Click
        BrowseIcon.ShowDialog()
        ' An empty filename means the dialog chose nothing, so the text box keeps its value.
        If BrowseIcon.filename <> "" Then TBicon.Text = BrowseIcon.filename
    End Sub
#End Region
#Region "change driveicon"
    ''' <summary>
    ''' A non-empty icon sets the default value of HKLM DriveIcons\&lt;letter&gt;\DefaultIcon;
    ''' Registry.SetValue creates the missing keys. An empty icon removes only the DefaultIcon
    ''' subkey. A missing drive key or subkey is ignored.
    ''' </summary>
    Private Sub changedriveicon(ByVal drive As String, ByVal icon As String)
        Dim reg As RegistryKey
        If icon <> "" Then
            Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\DriveIcons\" + drive + "\DefaultIcon", "", icon)
        Else
            reg = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\DriveIcons\" + drive, True)
            If reg IsNot Nothing Then reg.DeleteSubKey("DefaultIcon", False)
        End If
    End Sub
    Private Sub Butsysiconsl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butsysiconsl.Click
        BrowseIcon.ShowDialog()
        If BrowseIcon.filename <> "" Then TBsysicon.Text = BrowseIcon.filename
    End Sub
    ''' <summary>
    ''' An empty TBsysicon resets the selected row to its default, and any other text applies that
    ''' text as the icon. Tab 0 acts on LV1; any other tab acts on both LV2 and LV3. The GotFocus
    ''' handlers normally leave only one of those two with a selection.
    ''' </summary>
    Private Sub Butsysiconok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butsysiconok.Click
        Dim userclsid As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\CLSID")
        If TBsysicon.Text = "" Then
            If TC2.SelectedIndex = 0 Then
                ' if tab1
                If LV1.SelectedItems.Count > 0 Then
                    Dim index As Integer = LV1.SelectedItems(0).Index
                    LV1.SelectedItems(0).ImageKey = l(1)(index)
                    ' The reset writes the default into HKCR through the listkey entry, and then
                    ' removes the per-user override so the HKCR value takes effect.
                    listkey(index).SetValue("", l(1)(index))
                    l(3)(index) = l(1)(index)
                    TBsysicon.Text = l(1)(index)
                    userclsid.DeleteSubKey(l(0)(index) + "\DefaultIcon", False)
                End If
            Else
                If LV2.SelectedItems.Count > 0 Then
                    Dim index As Integer = LV2.SelectedItems(0).Index
                    Dim reg As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\Shell Icons")
                    ' The False argument means an index with no stored value is not an error.
                    reg.DeleteValue(shelliconint(index), False)
                    reg.Close()
                    TBsysicon.Text = "shell32.dll," + CStr(shelliconint(index))
                    listshellicon(index) = TBsysicon.Text
                    LV2.SelectedItems(0).ImageKey = TBsysicon.Text
                End If
                If LV3.SelectedItems.Count > 0 Then
                    Dim index As Integer = LV3.SelectedItems(0).Index
                    TBsysicon.Text = "shell32.dll," + CStr(recyclebinint(index))
                    ' Unlike the other resets, the Recycle Bin reset writes the default into the
                    ' per-user key instead of deleting the override.
                    Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\CLSID\{645FF040-5081-101B-9F08-00AA002F954E}\DefaultIcon", recyclebinname(index), TBsysicon.Text)
                    LV3.SelectedItems(0).ImageKey = TBsysicon.Text
                    listrecyclebin(index) = TBsysicon.Text
                End If
            End If
        Else
            ' The text is added to ILlarge under its own string, so the ImageKey assignments below
            ' resolve to it.
            ILlarge.Images.Add(TBsysicon.Text, geticon(TBsysicon.Text))
            If TC2.SelectedIndex = 0 Then
                ' if tab1
                If LV1.SelectedItems.Count > 0 Then
                    Dim index As Integer = LV1.SelectedItems(0).Index
                    LV1.SelectedItems(0).ImageKey = TBsysicon.Text
                    l(3)(index) = TBsysicon.Text
                    ' A custom LV1 icon is stored only as a per-user override, and HKCR is left
                    ' unchanged.
                    userclsid.CreateSubKey(l(0)(index) + "\DefaultIcon").SetValue("", TBsysicon.Text)
                End If
            Else
                If LV2.SelectedItems.Count > 0 Then
                    Dim index As Integer = LV2.SelectedItems(0).Index
                    Dim reg As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\Shell Icons")
                    reg.SetValue(shelliconint(index), TBsysicon.Text)
                    reg.Close()
                    LV2.SelectedItems(0).ImageKey = TBsysicon.Text
                    listshellicon(index) = TBsysicon.Text
                End If
                If LV3.SelectedItems.Count > 0 Then
                    Dim index As Integer = LV3.SelectedItems(0).Index
                    userclsid.CreateSubKey("{645FF040-5081-101B-9F08-00AA002F954E}\DefaultIcon").SetValue(recyclebinname(index), TBsysicon.Text)
                    LV3.SelectedItems(0).ImageKey = TBsysicon.Text
                    listrecyclebin(index) = TBsysicon.Text
                End If
            End If
        End If
        userclsid.Close()
    End Sub
    Private Sub LV1_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles LV1.ItemSelectionChanged
        ' Fires on both select and deselect, with e.ItemIndex lining up with the l lists. The name
        ' text shows the LocalizedString value, or "" if there is none.
        TBsysicon.Text = l(3)(e.ItemIndex)
        TBsysname.Text = Registry.GetValue(clsid + l(0)(e.ItemIndex), "LocalizedString", "")
    End Sub
    Private Sub LV2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles LV2.GotFocus
        ' Clears the other list's selection, so Butsysiconok on the second tab acts on a row in
        ' only one of LV2 or LV3.
        If LV3.SelectedItems.Count > 0 Then LV3.SelectedItems(0).Selected = False
    End Sub
    Private Sub LV2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LV2.SelectedIndexChanged
        If LV2.SelectedItems.Count > 0 Then TBsysicon.Text = listshellicon(LV2.SelectedItems(0).Index)
    End Sub
    Private Sub LV3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles LV3.GotFocus
        If LV2.SelectedItems.Count > 0 Then LV2.SelectedItems(0).Selected = False
    End Sub
    Private Sub LV3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LV3.SelectedIndexChanged
        If LV3.SelectedItems.Count > 0 Then TBsysicon.Text = listrecyclebin(LV3.SelectedItems(0).Index)
    End Sub
    ''' <summary>
    ''' Resets every row by selecting it, clearing the text box and running Butsysiconok's reset
    ''' branch. The clear must come after the selection, because the selection handlers refill
    ''' TBsysicon. The tab is switched because Butsysiconok chooses its lists from
    ''' TC2.SelectedIndex, and the user's tab is restored at the end.
    ''' </summary>
    Private Sub LLbreseticon_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LLbreseticon.LinkClicked
        Dim selectedtab As Integer = TC2.SelectedIndex
        TC2.SelectedIndex = 0
        Dim lvi As ListViewItem, lvi2 As ListViewItem, lvi3 As ListViewItem
        For Each lvi In LV1.Items
            lvi.Selected = True
            TBsysicon.Clear()
            Butsysiconok_Click(Nothing, Nothing)
        Next
        TC2.SelectedIndex = 1
        For Each lvi2 In LV2.Items
            lvi2.Selected = True
            TBsysicon.Clear()
            Butsysiconok_Click(Nothing, Nothing)
        Next
        For Each lvi3 In LV3.Items
            lvi3.Selected = True
            TBsysicon.Clear()
            Butsysiconok_Click(Nothing, Nothing)
        Next
        TC2.SelectedIndex = selectedtab
    End Sub
    Private Sub Butchangecolor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butchangecolor.Click
        ClD.ShowDialog()
        PBcolor.BackColor = ClD.Color
    End Sub

    ''' <summary>
    ''' For a drive root such as "D:\" (length 3), the drive icon is also set from the first letter.
    ''' Then a new twelve-line desktop.ini is written, holding the icon, tip, background image and
    ''' text color.
    ''' </summary>
    Private Sub Butsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butsave.Click
        Dim path As String = ET.SelectedItem.Path
        Dim filedesktop As String
        If path.Length = 3 Then changedriveicon(path.Substring(0, 1), TBicon.Text)

        Dim lines(11) As String
        lines(0) = "[.ShellClassInfo]"
        lines(1) = "IconFile="
        lines(2) = "IconIndex="
        Dim t As String = TBicon.Text
        If t <> "" Then
            ' The icon text is split at the last comma: "C:\x.dll,5" gives IconFile=C:\x.dll and
            ' IconIndex=5. With no comma, or a comma at position 0, the whole text goes into
            ' IconFile and IconIndex stays empty.
            Dim i As Integer = t.LastIndexOf(",")
            If i > 0 Then
                lines(1) += t.Remove(i)
                lines(2) += t.Substring(i + 1)
            Else
                lines(1) += t
            End If
        End If

        lines(3) = "Infotip=" + TBtip.Text
        lines(4) = "ConfirmFileOp=0"
        lines(5) = "[{BE098140-A513-11D0-A3A4-00C04FD706EC}]"
        lines(6) = "ICONAREA_IMAGE="
        ' A string comparison with "" is true for any non-empty text.
        If TBbg.Text > "" Then lines(6) += TBbg.Text
        lines(7) = "IconArea_Text=" + tohex(PBcolor.BackColor)
        lines(8) = "Attributes=1"
        lines(9) = "[ExtShellFolderViews]"
        lines(10) = "{BE098140-A513-11D0-A3A4-00C04FD706EC}={BE098140-A513-11D0-A3A4-00C04FD706EC}"
        lines(11) = "{5984FFE0-28D4-11CF-AE66-08002B2E1262}={5984FFE0-28D4-11CF-AE66-08002B2E1262}"
        filedesktop = ET.SelectedItem.Path + "\desktop.ini"
        ' The old file is removed first, so WriteAllLines creates a fresh file.
        If File.Exists(filedesktop) Then File.Delete(filedesktop)
        ' Encoding.Unicode writes UTF-16 with a byte-order mark, so non-ASCII paths and tips are
        ' kept.
        File.WriteAllLines(filedesktop, lines, System.Text.Encoding.Unicode)
        ' The attributes are set to Hidden alone, which replaces any others the new file had.
        File.SetAttributes(filedesktop, FileAttributes.Hidden)
        Try
            ' Explorer only reads desktop.ini in a folder marked read-only or system. System is
            ' added to the folder's attributes, and failure is ignored. Drive roots (length 3) are
            ' skipped.
            If path.Length > 3 Then File.SetAttributes(ET.SelectedItem.Path, File.GetAttributes(ET.SelectedItem.Path) Or FileAttributes.System)
        Catch

        End Try
        ' Re-reads the folder, so the form shows what was just saved.
        detect(ET.SelectedItem.Path)
    End Sub
    ''' <summary>
    ''' Removes the folder's desktop.ini and, for a drive root, its drive icon. The folder's own
    ''' attributes are left unchanged.
    ''' </summary>
    Private Sub Butdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butdel.Click
        Dim path As String = ET.SelectedItem.Path, filedesktop As String
        filedesktop = path + "\desktop.ini"
        If File.Exists(filedesktop) Then File.Delete(filedesktop)
        If path.Length = 3 Then changedriveicon(path.Substring(0, 1), "")
        detect(path)
    End Sub
    Private Sub LLbrbic_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LLbrbic.LinkClicked
        rebuildIcon()
    End Sub
    Private Sub Buthelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buthelp.Click
        MessageBox.Show(help, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    Private Sub Butsysnameok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butsysnameok.Click
        If LV1.SelectedItems.Count > 0 Then
            ' The current LocalizedString is first moved to "-LocalizedString", which Butsysnamert
            ' later moves back.
            renamevalue(clsid + l(0)(LV1.SelectedItems(0).Index), "LocalizedString", "-LocalizedString")
            Registry.SetValue(clsid + l(0)(LV1.SelectedItems(0).Index), "LocalizedString", TBsysname.Text)
        End If
    End Sub
    Private Sub TC2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TC2.SelectedIndexChanged
        ' The name panel applies only to LV1 CLSIDs, so it is enabled only on the first tab.
        If TC2.SelectedIndex = 0 Then Psysname.Enabled = True Else Psysname.Enabled = False
    End Sub
    Private Sub Butsysnamert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butsysnamert.Click
        If LV1.SelectedItems.Count > 0 Then
            Dim lvi As ListViewItem = LV1.SelectedItems(0)
            ' "RTnothing" is the default returned when there is no backup value, which separates a
            ' missing backup from an empty one.
            If Registry.GetValue(clsid + l(0)(lvi.Index), "-LocalizedString", "RTnothing") <> "RTnothing" Then
                renamevalue(clsid + l(0)(lvi.Index), "-LocalizedString", "LocalizedString")
                delvalue(clsid + l(0)(lvi.Index), "-LocalizedString")
                TBsysname.Text = Registry.GetValue(clsid + l(0)(lvi.Index), "LocalizedString", "")
            End If
        End If
    End Sub
    ''' <summary>
    ''' For a drive root, the icon comes from the DriveIcons key; otherwise it comes from
    ''' desktop.ini. The tip, background and color are read from desktop.ini in both cases.
    ''' </summary>
    Public Sub detect(ByVal dir As String)
        PBicon.Image = Nothing
        Dim desktopini As String = dir + "\desktop.ini"
        If dir.Length = 3 Then
            'if the path is a drive root
            TBicon.Text = Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\DriveIcons\" + dir.Substring(0, 1) + "\DefaultIcon", "", "")
            If TBicon.Text <> "" Then PBicon.Image = geticon(TBicon.Text).ToBitmap
        Else
            'if the path is a file or folder
            TBicon.Text = findicon(desktopini)
            If existicon(TBicon.Text) Then PBicon.Image = geticon(TBicon.Text).ToBitmap
        End If
        TBtip.Text = findtip(desktopini)
        TBbg.Text = findimage(desktopini)
        PBcolor.BackColor = getcolor(findcolor(desktopini))
        ' The previous image is disposed before a new one is loaded, because Image.FromFile holds
        ' its file open until the image is disposed.
        If PB.Image IsNot Nothing Then PB.Image.Dispose()
        If System.IO.File.Exists(TBbg.Text) Then
            PB.Image = System.Drawing.Image.FromFile(TBbg.Text)
        Else
            PB.Image = Nothing
        End If
    End Sub
    Private Sub ET_ExpTreeNodeSelected(ByVal SelPath As String, ByVal Item As ExpTreeLib.CShItem) Handles ET.ExpTreeNodeSelected
        ' Items that are not file-system locations have no folder to write desktop.ini into, so
        ' save and delete are disabled for them.
        If ET.SelectedItem.IsFileSystem Then
            Butsave.Enabled = True
            Butdel.Enabled = True
        Else
            Butsave.Enabled = False
            Butdel.Enabled = False
        End If
        detect(ET.SelectedItem.Path)
    End Sub
#End Region
#Region "shell 32.dll"
    Private Sub Butshellsl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butshellsl.Click
        BrowseIcon.ShowDialog()
        If BrowseIcon.filename <> "" Then TBshell2.Text = BrowseIcon.filename
    End Sub
    ''' <summary>
    ''' LVshell1 and LVshell2 are filled with the same index order, so a selection is mirrored by
    ''' row index. The location text box follows the LVshell2 row.
    ''' </summary>
    Private Sub LVshell2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVshell2.SelectedIndexChanged
        If LVshell2.SelectedItems.Count > 0 Then
            TBshell1.Text = LVshell2.SelectedItems(0).SubItems(1).Text
            LVshell1.Items(LVshell2.SelectedItems(0).Index).Selected = True
        Else
            TBshell1.Text = ""
            If LVshell1.SelectedItems.Count > 0 Then LVshell1.SelectedItems(0).Selected = False
        End If
    End Sub
    Private Sub LVshell1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVshell1.SelectedIndexChanged
        If LVshell1.SelectedItems.Count > 0 Then LVshell2.Items(LVshell1.SelectedItems(0).Index).Selected = True Else If LVshell2.SelectedItems.Count > 0 Then LVshell2.SelectedItems(0).Selected = False
    End Sub
    ''' <summary>
    ''' Non-empty text is stored under the row's index in Shell Icons and shown in the row; empty
    ''' text removes the override through delshellicon.
    ''' </summary>
    Private Sub Butshellok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butshellok.Click
        If LVshell2.SelectedItems.Count > 0 Then
            Dim icon As String = TBshell2.Text
            If icon.Length > 0 Then
                Dim li As ListViewItem = LVshell2.SelectedItems(0)
                Dim reg As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\Shell Icons")
                reg.SetValue(li.Index, icon)
                li.SubItems(1).Text = icon
                If existicon(icon) Then
                    ILshell2.Images.Add(li.Index, geticon(icon))
                    ' The row text is the index string, which is the same key the image was just
                    ' added under.
                    li.ImageKey = li.Text
                End If
            Else
                delshellicon(LVshell2.SelectedItems(0).Index)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Deletes every value under Shell Icons, drops all override images and blanks every location
    ''' column, returning all rows to their shell32 defaults.
    ''' </summary>
    Private Sub LLbshelldf_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LLbshelldf.LinkClicked
        Dim reg As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\Shell Icons"), s As String
        For Each s In reg.GetValueNames
            reg.DeleteValue(s)
        Next
        ILshell2.Images.Clear()
        For Each lvi As ListViewItem In LVshell2.Items
            lvi.SubItems(1).Text = ""
        Next
    End Sub
    Private Sub Butshelldel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butshelldel.Click
        If LVshell2.SelectedItems.Count > 0 Then delshellicon(LVshell2.SelectedItems(0).Index)
    End Sub
    ''' <summary>
    ''' Removes the row's Shell Icons value, ignoring one that is absent, and drops its image by the
    ''' index key. It also blanks the row's location and the text box.
    ''' </summary>
    Public Sub delshellicon(ByVal index As Integer)
        Dim lvi As ListViewItem = LVshell2.Items(index)
        Dim reg As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\Shell Icons")
        reg.DeleteValue(index, False)
        ILshell2.Images.RemoveByKey(index)
        lvi.SubItems(1).Text = ""
        TBshell1.Text = ""
    End Sub
#End Region
End Class
