Imports W7MPCL
Imports ResourceLoading

Namespace RunShortcutCreator
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.IconList = New System.Windows.Forms.ImageList(Me.components)
        Me.picHelp = New System.Windows.Forms.PictureBox
        Me.HelpBalloon = New DevComponents.DotNetBar.BalloonTip
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx
        Me.btnXRefresh = New DevComponents.DotNetBar.ButtonX
        Me.btnXAdd = New DevComponents.DotNetBar.ButtonX
        Me.btnXExecute = New DevComponents.DotNetBar.ButtonX
        Me.btnXDelete = New DevComponents.DotNetBar.ButtonX
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnXClose = New DevComponents.DotNetBar.ButtonX
        Me.livAppPath = New System.Windows.Forms.ListView
        Me.CommandColumn = New System.Windows.Forms.ColumnHeader
        Me.PathColumn = New System.Windows.Forms.ColumnHeader
        Me.TypeColumn = New System.Windows.Forms.ColumnHeader
        Me.AvailableColumn = New System.Windows.Forms.ColumnHeader
        Me.HiddenColumn = New System.Windows.Forms.ColumnHeader
        CType(Me.picHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'IconList
        '
        Me.IconList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.IconList.ImageSize = New System.Drawing.Size(24, 24)
        Me.IconList.TransparentColor = System.Drawing.Color.Transparent
        '
        'picHelp
        '
        Me.picHelp.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.picHelp.Image = CType(resources.GetObject("picHelp.Image"), System.Drawing.Image)
        Me.picHelp.Location = New System.Drawing.Point(664, 8)
        Me.picHelp.Name = "picHelp"
        Me.picHelp.Size = New System.Drawing.Size(24, 24)
        Me.picHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picHelp.TabIndex = 63
        Me.picHelp.TabStop = False
        '
        'HelpBalloon
        '
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.picHelp)
        Me.PanelEx1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelEx1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.PanelEx1.Location = New System.Drawing.Point(0, 0)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(696, 40)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.None
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 0
        Me.PanelEx1.Text = "Edits shortcuts that executed on Run dialog box"
        '
        'btnXRefresh
        '
        Me.btnXRefresh.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnXRefresh.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnXRefresh.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnXRefresh.Location = New System.Drawing.Point(8, 6)
        Me.btnXRefresh.Name = "btnXRefresh"
        Me.btnXRefresh.Size = New System.Drawing.Size(86, 29)
        Me.btnXRefresh.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXRefresh.TabIndex = 0
        Me.btnXRefresh.Text = "Refresh"
        '
        'btnXAdd
        '
        Me.btnXAdd.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXAdd.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnXAdd.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnXAdd.Location = New System.Drawing.Point(324, 6)
        Me.btnXAdd.Name = "btnXAdd"
        Me.btnXAdd.Size = New System.Drawing.Size(86, 29)
        Me.btnXAdd.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXAdd.TabIndex = 1
        Me.btnXAdd.Text = "Add"
        '
        'btnXExecute
        '
        Me.btnXExecute.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXExecute.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXExecute.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnXExecute.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnXExecute.Enabled = False
        Me.btnXExecute.Location = New System.Drawing.Point(416, 6)
        Me.btnXExecute.Name = "btnXExecute"
        Me.btnXExecute.Size = New System.Drawing.Size(86, 29)
        Me.btnXExecute.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXExecute.TabIndex = 2
        Me.btnXExecute.Text = "Execute"
        '
        'btnXDelete
        '
        Me.btnXDelete.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXDelete.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnXDelete.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnXDelete.Enabled = False
        Me.btnXDelete.Location = New System.Drawing.Point(508, 6)
        Me.btnXDelete.Name = "btnXDelete"
        Me.btnXDelete.Size = New System.Drawing.Size(86, 29)
        Me.btnXDelete.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXDelete.TabIndex = 3
        Me.btnXDelete.Text = "Delete"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnXClose)
        Me.Panel1.Controls.Add(Me.btnXAdd)
        Me.Panel1.Controls.Add(Me.btnXDelete)
        Me.Panel1.Controls.Add(Me.btnXExecute)
        Me.Panel1.Controls.Add(Me.btnXRefresh)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 449)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(696, 41)
        Me.Panel1.TabIndex = 2
        '
        'btnXClose
        '
        Me.btnXClose.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXClose.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnXClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnXClose.Location = New System.Drawing.Point(600, 6)
        Me.btnXClose.Name = "btnXClose"
        Me.btnXClose.Size = New System.Drawing.Size(86, 29)
        Me.btnXClose.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXClose.TabIndex = 4
        Me.btnXClose.Text = "Close"
        '
        'livAppPath
        '
        Me.livAppPath.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CommandColumn, Me.PathColumn, Me.TypeColumn, Me.AvailableColumn, Me.HiddenColumn})
        Me.livAppPath.Dock = System.Windows.Forms.DockStyle.Fill
        Me.livAppPath.FullRowSelect = True
        Me.livAppPath.Location = New System.Drawing.Point(0, 40)
        Me.livAppPath.MultiSelect = False
        Me.livAppPath.Name = "livAppPath"
        Me.livAppPath.Size = New System.Drawing.Size(696, 409)
        Me.livAppPath.SmallImageList = Me.IconList
        Me.livAppPath.TabIndex = 1
        Me.livAppPath.UseCompatibleStateImageBehavior = False
        Me.livAppPath.View = System.Windows.Forms.View.Details
        '
        'CommandColumn
        '
        Me.CommandColumn.Text = "Shortcut Name"
        Me.CommandColumn.Width = 105
        '
        'PathColumn
        '
        Me.PathColumn.Text = "Path"
        Me.PathColumn.Width = 350
        '
        'TypeColumn
        '
        Me.TypeColumn.Text = "Type"
        Me.TypeColumn.Width = 116
        '
        'AvailableColumn
        '
        Me.AvailableColumn.Text = "Available"
        Me.AvailableColumn.Width = 80
        '
        'HiddenColumn
        '
        Me.HiddenColumn.Text = ""
        Me.HiddenColumn.Width = 0
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(696, 490)
        Me.Controls.Add(Me.livAppPath)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PanelEx1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Name = "frmMain"
        CType(Me.picHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

        'Translation form only resources via VB Corporate Localization Digger
        ComponentResourceLoader.load_resources(Me)

    End Sub
    Friend WithEvents IconList As System.Windows.Forms.ImageList
    Friend WithEvents picHelp As System.Windows.Forms.PictureBox
    Friend WithEvents HelpBalloon As DevComponents.DotNetBar.BalloonTip
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btnXRefresh As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXAdd As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXExecute As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXDelete As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents livAppPath As System.Windows.Forms.ListView
    Friend WithEvents CommandColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents PathColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents TypeColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents AvailableColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents HiddenColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnXClose As DevComponents.DotNetBar.ButtonX
End Class
End Namespace
