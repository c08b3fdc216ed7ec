Option Compare Text
Imports Microsoft.Win32
Imports System.IO
Imports System.Runtime.InteropServices

Module MD
    Public dficon As Icon
    Public sysdir As String = Environment.GetFolderPath(Environment.SpecialFolder.System)
    ''' <summary>
    ''' The Windows folder, e.g. C:\Windows, the parent of the system folder.
    ''' </summary>
    Public windir As String = Environment.GetFolderPath(Environment.SpecialFolder.Windows)
    Public language As String

    ''' <summary>
    ''' Accepts "file" or "file,index", split at the first comma. Falls back to dficon when no icon
    ''' handle comes back.
    ''' </summary>
    Public Function geticon(ByVal path As String) As Icon
        Dim IconIndex As Integer, iconHandle As IntPtr
        Dim File As String
        If path.Contains(",") Then
            File = path.Substring(0, path.IndexOf(","))
            IconIndex = path.Substring(path.IndexOf(",") + 1)
        Else
            File = path
            IconIndex = 0
        End If
        ExtractIconEx(File, IconIndex, iconHandle, 0, 1)
        If iconHandle <> IntPtr.Zero Then
            Return Icon.FromHandle(iconHandle)
        Else
            Return dficon
        End If
    End Function

    ''' <summary>
    ''' Registry.GetValue returns Nothing when the key itself is missing, so the default applies
    ''' then too.
    ''' </summary>
    Public Function getvalue(ByVal key As String, ByVal name As String, ByVal defaultvalue As Object) As Object
        Dim value As Object = Registry.GetValue(key, name, defaultvalue)
        If value IsNot Nothing Then
            Return value
        Else
            Return defaultvalue
        End If
    End Function

    ''' <summary>
    ''' The language file must contain a [GENERAL] line. The line after it is skipped, and each
    ''' later line loses its first three characters. Reading stops after the END line, which adds an
    ''' empty last entry.
    ''' </summary>
    Public Function loadgeneralword() As String()
        Dim result As New List(Of String)
        Dim file As New StringReader(IO.File.ReadAllText(My.Application.Info.DirectoryPath & "\Language\" & language & ".txt"))
        While file.ReadLine.ToUpper <> "[GENERAL]"
        End While
        file.ReadLine()
        Dim line As String
        Do
            line = file.ReadLine
            result.Add(line.Substring(3))
        Loop While line <> "END"
        file.Close()
        Return result.ToArray
    End Function

    ''' <summary>
    ''' Parses uppercase hex only, last digit first: "1F" gives 15 + 1*16 = 31.
    ''' </summary>
    Public Function doi16_10(ByVal s As String) As Integer
        Dim C As Integer = 1, gt = 0, n = s.Length
        For a = 0 To n - 1
            If s(n - 1 - a) <= "9" And s(n - 1 - a) >= "0" Then
                gt = gt + (Asc(s(n - 1 - a)) - Asc("0")) * C
            Else
                gt = gt + (Asc(s(n - 1 - a)) - Asc("A") + 10) * C
            End If
            C = C * 16
        Next a
        Return gt
    End Function

    Public Sub browse(ByVal path As String)
        Shell("explorer.exe ,/select , " & path, AppWinStyle.MaximizedFocus)
    End Sub

    ''' <summary>
    ''' Writes 0x00BBGGRR with blue first; R=255, G=128, B=0 gives "0x000080FF".
    ''' </summary>
    Public Function tohex(ByVal color As Color) As String
        Dim s As String = "0x00"
        If color.B = 0 Then
            s = s & "00"
        Else
            s = s & Hex(color.B).PadLeft(2, "0"c)
        End If
        If color.G = 0 Then
            s = s & "00"
        Else
            s = s & Hex(color.G).PadLeft(2, "0"c)
        End If
        If color.R = 0 Then
            s = s & "00"
        Else
            s = s & Hex(color.R).PadLeft(2, "0"c)
        End If
        Return s
    End Function

    ''' <summary>
    ''' Reads the layout tohex writes, with blue at 4, green at 6 and red at 8. Empty or too short
    ''' input gives black.
    ''' </summary>
    Public Function getcolor(ByVal s As String) As Color
        If s = "" Then Return Color.Black
        Dim r, g, b As Integer
        Try
            b = doi16_10(s.Substring(4, 2))
            g = doi16_10(s.Substring(6, 2))
            r = doi16_10(s.Substring(8, 2))
            Return Color.FromArgb(r, g, b)
        Catch ex As Exception
            Return Color.Black
        End Try
    End Function


    ''' <summary>
    ''' Raising the icon size by one and then restoring it, with a broadcast after each, makes the
    ''' shell reload its icons. The setting is left as it was found.
    ''' </summary>
    Public Sub rebuildIcon()
        Dim rg As RegistryKey = Registry.CurrentUser.OpenSubKey("Control Panel\Desktop\WindowMetrics", True)
        Dim x As String = rg.GetValue("Shell Icon Size")
        Dim i As Integer = 0
        Application.DoEvents()
        rg.SetValue("Shell Icon Size", x + 1)
        ' 0xFFFF is HWND_BROADCAST and 0x1A is WM_SETTINGCHANGE.
        SendMessage(&HFFFF, &H1A, 0, i)
        rg.SetValue("Shell Icon Size", x)
        SendMessage(&HFFFF, &H1A, 0, i)
        rg.Close()
    End Sub

    ''' <summary>
    ''' Copies the value to the new name and keeps the old one. The sentinel marks a missing value;
    ''' in that case the key's default value is written under both names.
    ''' </summary>
    Public Sub renamevalue(ByVal key As String, ByVal old As String, ByVal newname As String)
        Dim x As String = Registry.GetValue(key, old, "!@#$%")
        If x <> "!@#$%" Then
            Registry.SetValue(key, newname, x)
        Else
            x = Registry.GetValue(key, "", "")
            Registry.SetValue(key, old, x)
            Registry.SetValue(key, newname, x)
        End If
    End Sub

    Public Sub delvalue(ByVal key As String, ByVal name As String)
        Dim index As Integer = key.IndexOf("\")
        Dim path As String = key.Substring(0, index), subpath As String = key.Substring(index + 1)
        Try
            Dim hive As RegistryKey = Array.Find({Registry.ClassesRoot, Registry.CurrentUser, Registry.LocalMachine, Registry.Users, Registry.CurrentConfig}, Function(k) k.Name = path)
            Dim ke As RegistryKey = hive.OpenSubKey(subpath, True)
            ke.DeleteValue(name, False)
            ke.Close()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The section must be passed with its brackets, since whole lines are compared. When no later
    ''' section is found, the search runs to the last line.
    ''' </summary>
    Public Function readini(ByVal file As String, ByVal section As String, ByVal name As String, ByVal df As Object) As String
        If IO.File.Exists(file) Then
            Dim l() As String = IO.File.ReadAllLines(file)
            Dim x As Integer = -1
            For i As Integer = 0 To l.Length - 1
                If l(i).ToLower = section.ToLower Then
                    x = i
                    Exit For
                End If
            Next
            Dim y As Integer
            If x > -1 Then
                For i As Integer = x + 1 To l.Length - 1
                    If l(i).StartsWith("[") And l(i).EndsWith("]") Then
                        y = i - 1
                        Exit For
                    End If
                Next
            Else
                Return df
            End If
            If y = 0 Then y = l.Length - 1
            For i As Integer = x + 1 To y
                ' Option Compare Text makes this match case-insensitive. Any line with name
                ' somewhere before an "=" matches, and the first one wins. An empty value returns
                ' df.
                If l(i) Like "*" & name & "*=*" Then
                    Dim value As String = l(i).Substring(l(i).IndexOf("=") + 1)
                    If value = "" Then
                        Return df
                    Else
                        Return value
                    End If
                End If
            Next
            Return df
        Else
            Return df
        End If
    End Function

    ''' <summary>
    ''' Only the part before the last comma is checked, so an icon index is ignored.
    ''' </summary>
    Public Function existicon(ByVal icon As String) As Boolean
        Dim comma As Integer = icon.LastIndexOf(",")
        If comma < 0 Then
            Return File.Exists(icon)
        Else
            Return File.Exists(icon.Substring(0, comma))
        End If
    End Function

    ''' <summary>
    ''' Passing -1 for both sizes asks Windows to trim the working set. Failures are ignored.
    ''' </summary>
    Public Sub SetProcessWorkingSetSize()
        Try
            Dim p As Process = Process.GetCurrentProcess()
            SetProcessWorkingSetSize(p.Handle, -1, -1)
        Catch
        End Try
    End Sub

#Region "ExtractIconEx"
    ''' <param name="lpszFile">Name of the file from which the icons are to be extracted.</param>
    ''' <param name="nIconIndex">Zero-based index of the first icon to extract. For example, if this value is zero, the function extracts the first icon in the file. If this value is -n, where n is a resource identifier, the function extracts the icon whose resource identifier is n.</param>
    ''' <param name="phiconLarge">Pointer to an array of icon handles that receives handles to the large icons extracted from the file. If this member is NULL, no large icons are extracted from the file.</param>
    ''' <param name="phiconSmall">Pointer to an array of icon handles that receives handles to the small icons extracted from the file. If this member is NULL, no small icons are extracted from the file.</param>
    ''' <param name="nicons">Number of icons to be extracted from the file.</param>
    ''' <returns>If the file is not an executable (.exe or .dll) file, the return value is one. If the file is an executable file, the return value is the number of icons extracted. If an error occurs, the return value is GDI_ERROR  (0xFFFFFFFF). Possible errors include the file not being found or not containing icon resources.</returns>
    Public Declare Ansi Function ExtractIconEx Lib "shell32.dll" (ByVal lpszFile As String, ByVal nIconIndex As Integer, ByRef phiconLarge As IntPtr, ByRef phiconSmall As IntPtr, ByVal nicons As Integer) As Integer
#End Region

#Region "SendMessage"
    ''' <param name="hwnd">Handle to the window whose window procedure is to receive the message.</param>
    ''' <param name="wMsg">Specifies the message to be sent.</param>
    ''' <param name="wParam">Specifies additional message-specific information.</param>
    ''' <param name="lParam">Specifies additional message-specific information.</param>
    ''' <returns>The return value specifies the result of the message processing and depends on the message sent.</returns>
    Public Declare Ansi Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Integer) As Integer
#End Region

    <DllImport("kernel32.dll", EntryPoint:="SetProcessWorkingSetSize", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Function SetProcessWorkingSetSize(ByVal procHandle As IntPtr, ByVal min As Integer, ByVal max As Integer) As Boolean
    End Function

End Module
