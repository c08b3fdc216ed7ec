Public Class BrowseIconTests
    <Fact>
    Public Sub TheChosenIconOfAFileComesBackIntoTheIconBox()
        Dim icons As String = Path.Combine(DataFolder, "icons.exe")
        Dim form = OpenStyler()
        Try
            AnswerDialog(Sub() form.Buticonsl.PerformClick(),
                         Sub(browse)
                             Dim dialog = CType(browse, Global.Styler.BrowseIcon)
                             AnswerDialog(Sub() dialog.Butsl.PerformClick(), Sub(files) ChooseFile(files, icons))
                             Assert.Equal(3, dialog.LV.Items.Count)
                             dialog.LV.Items(2).Selected = True
                             dialog.Butok.PerformClick()
                         End Sub)
            Assert.Equal(icons & ",2", form.TBicon.Text)
        Finally
            form.Close()
        End Try
    End Sub
End Class
