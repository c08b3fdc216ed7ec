Imports Microsoft.Win32

Public Class LanguageTests
    ''' <summary>
    ''' The registry key whose Language value the main form's Load reads, as Load names it.
    ''' </summary>
    Private Shared Function LanguageKey() As String
        Dim load As Reflection.MethodInfo = GetType(Global.Styler.Styler).GetMethod("FolderBG_Icon_Load", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim code As Byte() = load.GetMethodBody().GetILAsByteArray()
        ' 0x72 loads a string, by a token whose top byte is 0x70.
        For i As Integer = 0 To code.Length - 5
            If code(i) = &H72 AndAlso code(i + 4) = &H70 Then
                Dim text As String = load.Module.ResolveString(BitConverter.ToInt32(code, i + 1))
                If text.StartsWith("HKEY_CURRENT_USER\") Then Return text
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Opens the main form with the Language value set to name; message is the text of the message
    ''' box that Load shows, Nothing when it shows none.
    ''' </summary>
    Private Shared Function OpenInLanguage(ByVal name As String, ByRef message As String) As Global.Styler.Styler
        Registry.SetValue(LanguageKey(), "Language", name)
        Dim form As Global.Styler.Styler = Nothing
        message = ReadMessage(Sub() form = OpenStyler())
        Return form
    End Function

    <Fact>
    Public Sub TheChosenLanguageFileGivesTheTexts()
        Dim message As String = Nothing
        Dim form = OpenInLanguage("English", message)
        Try
            Assert.Null(message)
            Assert.Equal({"Folder", "System icons", "Shell32.dll"}, form.TC1.TabPages.Cast(Of TabPage)().Select(Function(page) page.Text))
            Assert.Equal("Current icon" & vbCrLf & vbCrLf & "Change to another icon", form.Lbshell3.Text)
            Assert.Equal({"Name", "Save", "Delete", "Default", "Browse", "OK"}, {form.Lbsysname.Text, form.Butsave.Text, form.Butdel.Text, form.Butsysnamert.Text, form.Buticonsl.Text, form.Butshellok.Text})
            Assert.Equal("Reset all to the Windows defaults", form.LLbshelldf.Text)
            Assert.StartsWith("Image files (", form.OFD.Filter)
            Assert.Equal("To see a drive's icon change, start the service 'Shell Hardware Detection'" & vbCrLf &
                         "If icons do not show correctly, rebuild the icon cache", ReadMessage(Sub() form.Buthelp.PerformClick()))
        Finally
            form.Close()
            Registry.SetValue(LanguageKey(), "Language", "Việt Nam")
        End Try
    End Sub

    <Fact>
    Public Sub ALanguageWithNoFileShowsTheErrorAndOpensInTheBuiltInLanguage()
        Dim message As String = Nothing
        Dim form = OpenInLanguage("Nowhere", message)
        Try
            Assert.Contains("Nowhere.txt", message)
            Assert.True(form.Visible)
            Assert.Equal("Thư mục", form.TPfolder.Text)
        Finally
            form.Close()
            Registry.SetValue(LanguageKey(), "Language", "Việt Nam")
        End Try
    End Sub
End Class
