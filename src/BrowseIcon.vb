Public Class BrowseIcon
    Private Sub Butsl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butsl.Click
        If OFD.ShowDialog <> DialogResult.Cancel Then
            TB.Text = OFD.FileName
            IL.Images.Clear()
            LV.Items.Clear()
            If existicon(TB.Text) Then
                Dim i As Integer, handle As IntPtr
                ' Extracts one large icon per pass until none comes back at index i. Each image is
                ' keyed by its index as text, so the list was cleared first.
                While ExtractIconEx(TB.Text, i, handle, 0, 1) > 0
                    IL.Images.Add(i, Icon.FromHandle(handle))
                    LV.Items.Add(i).ImageKey = i
                    i = i + 1
                End While
            End If
        End If
    End Sub

    Private Sub Butok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butok.Click
        Me.Close()
    End Sub

    Public ReadOnly Property filename()
        Get
            If TB.Text <> "" Then
                ' Returns "file,index" as geticon parses it. Item position equals icon index
                ' because items are added in order.
                If LV.SelectedItems.Count > 0 Then Return TB.Text & "," & LV.SelectedItems(0).Index
                Return TB.Text & ",0"
            Else
                Return ""
            End If
        End Get
    End Property
End Class
