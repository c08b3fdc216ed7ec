<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BrowseIcon
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TB = New System.Windows.Forms.TextBox()
        Me.Butsl = New System.Windows.Forms.Button()
        Me.LV = New System.Windows.Forms.ListView()
        Me.IL = New System.Windows.Forms.ImageList(Me.components)
        Me.Butok = New System.Windows.Forms.Button()
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.SuspendLayout()
        '
        'TB
        '
        Me.TB.BackColor = System.Drawing.SystemColors.Window
        Me.TB.Location = New System.Drawing.Point(12, 12)
        Me.TB.Name = "TB"
        Me.TB.ReadOnly = True
        Me.TB.Size = New System.Drawing.Size(250, 20)
        Me.TB.TabIndex = 1
        '
        'Butsl
        '
        Me.Butsl.Location = New System.Drawing.Point(268, 10)
        Me.Butsl.Name = "Butsl"
        Me.Butsl.Size = New System.Drawing.Size(75, 23)
        Me.Butsl.TabIndex = 2
        Me.Butsl.Text = "Duyệt"
        Me.Butsl.UseVisualStyleBackColor = True
        '
        'LV
        '
        Me.LV.HideSelection = False
        Me.LV.LargeImageList = Me.IL
        Me.LV.Location = New System.Drawing.Point(4, 38)
        Me.LV.Name = "LV"
        Me.LV.Size = New System.Drawing.Size(420, 203)
        Me.LV.SmallImageList = Me.IL
        Me.LV.StateImageList = Me.IL
        Me.LV.TabIndex = 3
        Me.LV.UseCompatibleStateImageBehavior = False
        '
        'IL
        '
        Me.IL.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.IL.ImageSize = New System.Drawing.Size(32, 32)
        Me.IL.TransparentColor = System.Drawing.Color.Transparent
        '
        'Butok
        '
        Me.Butok.Location = New System.Drawing.Point(349, 10)
        Me.Butok.Name = "Butok"
        Me.Butok.Size = New System.Drawing.Size(75, 23)
        Me.Butok.TabIndex = 4
        Me.Butok.Text = "Đồng ý"
        Me.Butok.UseVisualStyleBackColor = True
        '
        'OFD
        '
        Me.OFD.Filter = "ICO ICL DLL EXE OCX|*.ico;*.icl;*.dll;*.ocx;*.exe|*.*|*.*"
        '
        'BrowseIcon
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(439, 253)
        Me.Controls.Add(Me.Butok)
        Me.Controls.Add(Me.LV)
        Me.Controls.Add(Me.Butsl)
        Me.Controls.Add(Me.TB)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BrowseIcon"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Icon"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TB As System.Windows.Forms.TextBox
    Friend WithEvents Butsl As System.Windows.Forms.Button
    Friend WithEvents LV As System.Windows.Forms.ListView
    Friend WithEvents Butok As System.Windows.Forms.Button
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents IL As System.Windows.Forms.ImageList
End Class
