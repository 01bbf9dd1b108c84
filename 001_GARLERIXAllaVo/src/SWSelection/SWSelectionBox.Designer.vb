Namespace SWSelection
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SWSelectionBox
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SWSelectionBox))
        Me.lbSelection = New System.Windows.Forms.ListBox()
        Me.CMS_Box = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_DeleteSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_DeleteCurrentSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_DeleteSelections = New System.Windows.Forms.ToolStripMenuItem()
        Me.pSelectionBox = New System.Windows.Forms.Panel()
        Me.pColor = New System.Windows.Forms.Panel()
        Me.pExtendList = New System.Windows.Forms.Panel()
        Me.CMS_Box.SuspendLayout()
        Me.pSelectionBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbSelection
        '
        Me.lbSelection.ContextMenuStrip = Me.CMS_Box
        Me.lbSelection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbSelection.FormattingEnabled = True
        Me.lbSelection.IntegralHeight = False
        Me.lbSelection.Location = New System.Drawing.Point(40, 5)
        Me.lbSelection.Name = "lbSelection"
        Me.lbSelection.Size = New System.Drawing.Size(251, 127)
        Me.lbSelection.TabIndex = 0
        '
        'CMS_Box
        '
        Me.CMS_Box.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_DeleteSelection, Me.TSMI_DeleteCurrentSelection, Me.TSMI_DeleteSelections})
        Me.CMS_Box.Name = "CMS_Box"
        Me.CMS_Box.Size = New System.Drawing.Size(202, 92)
        '
        'TSMI_DeleteSelection
        '
        Me.TSMI_DeleteSelection.Name = "TSMI_DeleteSelection"
        Me.TSMI_DeleteSelection.Size = New System.Drawing.Size(201, 22)
        Me.TSMI_DeleteSelection.Text = "Delete Selection"
        '
        'TSMI_DeleteCurrentSelection
        '
        Me.TSMI_DeleteCurrentSelection.Name = "TSMI_DeleteCurrentSelection"
        Me.TSMI_DeleteCurrentSelection.Size = New System.Drawing.Size(201, 22)
        Me.TSMI_DeleteCurrentSelection.Text = "Delete Current Selection"
        '
        'TSMI_DeleteSelections
        '
        Me.TSMI_DeleteSelections.Name = "TSMI_DeleteSelections"
        Me.TSMI_DeleteSelections.Size = New System.Drawing.Size(201, 22)
        Me.TSMI_DeleteSelections.Text = "Delete Selections"
        '
        'pSelectionBox
        '
        Me.pSelectionBox.Controls.Add(Me.lbSelection)
        Me.pSelectionBox.Controls.Add(Me.pColor)
        Me.pSelectionBox.Controls.Add(Me.pExtendList)
        Me.pSelectionBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pSelectionBox.Location = New System.Drawing.Point(0, 0)
        Me.pSelectionBox.Name = "pSelectionBox"
        Me.pSelectionBox.Padding = New System.Windows.Forms.Padding(20, 5, 5, 5)
        Me.pSelectionBox.Size = New System.Drawing.Size(296, 145)
        Me.pSelectionBox.TabIndex = 1
        '
        'pColor
        '
        Me.pColor.BackColor = System.Drawing.Color.Green
        Me.pColor.Dock = System.Windows.Forms.DockStyle.Left
        Me.pColor.Location = New System.Drawing.Point(20, 5)
        Me.pColor.Name = "pColor"
        Me.pColor.Size = New System.Drawing.Size(20, 127)
        Me.pColor.TabIndex = 38
        Me.pColor.Visible = False
        '
        'pExtendList
        '
        Me.pExtendList.BackgroundImage = CType(resources.GetObject("pExtendList.BackgroundImage"), System.Drawing.Image)
        Me.pExtendList.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pExtendList.Cursor = System.Windows.Forms.Cursors.SizeNS
        Me.pExtendList.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pExtendList.Location = New System.Drawing.Point(20, 132)
        Me.pExtendList.Name = "pExtendList"
        Me.pExtendList.Size = New System.Drawing.Size(271, 8)
        Me.pExtendList.TabIndex = 36
        '
        'SWSelectionBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pSelectionBox)
        Me.Name = "SWSelectionBox"
        Me.Size = New System.Drawing.Size(296, 145)
        Me.CMS_Box.ResumeLayout(False)
        Me.pSelectionBox.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbSelection As System.Windows.Forms.ListBox
    Friend WithEvents pSelectionBox As System.Windows.Forms.Panel
    Friend WithEvents pExtendList As System.Windows.Forms.Panel
    Friend WithEvents pColor As System.Windows.Forms.Panel
    Friend WithEvents CMS_Box As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_DeleteSelection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_DeleteCurrentSelection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_DeleteSelections As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
