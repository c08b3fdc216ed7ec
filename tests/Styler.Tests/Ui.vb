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

    Public Function ShellIcons() As Microsoft.Win32.RegistryKey
        Return Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\Shell Icons")
    End Function

    ''' <summary>
    ''' Raises a control's protected event method, where the control has no PerformClick.
    ''' </summary>
    Public Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
        target.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {e})
    End Sub

    Public Sub ClickLink(ByVal link As LinkLabel)
        Raise(link, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(link.Links(0)))
    End Sub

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

''' <summary>
''' Answers modal dialogs from a timer, as a user's hand would while the dialog waits.
''' </summary>
Module Dialogs
    ''' <summary>
    ''' Runs open, and answer on the modal dialog that it opens. What answer throws closes the
    ''' dialog and is thrown again once open returns.
    ''' </summary>
    Public Sub AnswerDialog(ByVal open As Action, ByVal answer As Action(Of Form))
        Dim before As Form() = Application.OpenForms.Cast(Of Form)().ToArray()
        Dim failure As Exception = Nothing
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not before.Contains(f))
                If dialog Is Nothing Then Return
                timer.Stop()
                Try
                    answer(dialog)
                Catch ex As Exception
                    failure = ex
                    dialog.Close()
                End Try
            End Sub
        timer.Start()
        open()
        timer.Dispose()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>
    ''' A dialog's controls, nested ones included.
    ''' </summary>
    Public Function FindControls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(child) {child}.Concat(FindControls(child)))
    End Function

    ''' <summary>
    ''' Runs open and reads the message box that it shows, then answers OK; Nothing when none shows.
    ''' </summary>
    Public Function ReadMessage(ByVal open As Action) As String
        Dim shown As String = Nothing
        AnswerDialog(open,
                     Sub(box)
                         shown = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)
                         box.AcceptButton.PerformClick()
                     End Sub)
        Return shown
    End Function

    ''' <summary>
    ''' Types a file's path into a file dialog and opens it.
    ''' </summary>
    Public Sub ChooseFile(ByVal dialog As Form, ByVal file As String)
        dialog.ActiveControl.Text = file
        dialog.AcceptButton.PerformClick()
    End Sub
End Module
