<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class TitleList
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents List As System.Windows.Forms.ListBox
    Friend WithEvents TitleToolTip As System.Windows.Forms.ToolTip

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.List = New System.Windows.Forms.ListBox()
        Me.TitleToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'List
        '
        Me.List.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.List.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.List.Dock = System.Windows.Forms.DockStyle.Fill
        Me.List.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.List.HorizontalScrollbar = True
        Me.List.ItemHeight = 54
        Me.List.Location = New System.Drawing.Point(0, 0)
        Me.List.Name = "List"
        Me.List.Size = New System.Drawing.Size(264, 150)
        Me.List.TabIndex = 0
        '
        'TitleList
        '
        Me.Controls.Add(Me.List)
        Me.Name = "TitleList"
        Me.Size = New System.Drawing.Size(264, 150)
        Me.ResumeLayout(False)

    End Sub
End Class
