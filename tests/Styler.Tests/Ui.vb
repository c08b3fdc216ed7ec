''' <summary>
''' Drives the program's main form as a user would, in the registry store that the test command
''' points the run at.
''' </summary>
Module Ui
    Public ReadOnly DataFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")

    ''' <summary>
    ''' The main form as the program makes it, shown so that its Load runs.
    ''' </summary>
    Public Function OpenStyler() As Global.Styler.Styler
        Dim form = Global.Styler.My.MyProject.Forms.Styler
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Public Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "styler-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' Opens the tree's nodes down to the folder and selects it.
    ''' </summary>
    Public Sub SelectFolder(ByVal form As Global.Styler.Styler, ByVal folder As String)
        Dim node As TreeNode = form.ET.Nodes(0)
        Dim names As New List(Of String) From {"/"}
        names.AddRange(folder.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries))
        For Each name As String In names
            node.Expand()
            node = node.Nodes.Cast(Of TreeNode)().First(Function(child) child.Text = name)
        Next
        form.ET.SelectedNode = node
    End Sub
End Module
