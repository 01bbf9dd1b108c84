Namespace SceneSelection
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SceneSelectionCtrl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SceneSelectionCtrl))
        Me.lbSelection = New System.Windows.Forms.ListBox()
        Me.CMS_Box = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_DeleteSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_DeleteCurrentSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_DeleteSelections = New System.Windows.Forms.ToolStripMenuItem()
        Me.pSelectionBox = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pExtendList = New System.Windows.Forms.Panel()
        Me.pColor = New System.Windows.Forms.Panel()
        Me.CMS_Box.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbSelection
        '
        Me.lbSelection.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbSelection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbSelection.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lbSelection.FormattingEnabled = True
        Me.lbSelection.IntegralHeight = False
        Me.lbSelection.ItemHeight = 20
        Me.lbSelection.Location = New System.Drawing.Point(21, 0)
        Me.lbSelection.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.lbSelection.Name = "lbSelection"
        Me.lbSelection.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbSelection.Size = New System.Drawing.Size(275, 131)
        Me.lbSelection.TabIndex = 0
        '
        'CMS_Box
        '
        Me.CMS_Box.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.CMS_Box.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_DeleteSelection, Me.TSMI_DeleteCurrentSelection, Me.TSMI_DeleteSelections})
        Me.CMS_Box.Name = "CMS_Box"
        Me.CMS_Box.Size = New System.Drawing.Size(202, 70)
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
        Me.pSelectionBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pSelectionBox.Location = New System.Drawing.Point(0, 0)
        Me.pSelectionBox.Name = "pSelectionBox"
        Me.pSelectionBox.Padding = New System.Windows.Forms.Padding(5)
        Me.pSelectionBox.Size = New System.Drawing.Size(296, 145)
        Me.pSelectionBox.TabIndex = 1
        Me.pSelectionBox.Visible = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lbSelection, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pExtendList, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.pColor, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 14.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(296, 145)
        Me.TableLayoutPanel1.TabIndex = 39
        '
        'pExtendList
        '
        Me.pExtendList.BackgroundImage = CType(resources.GetObject("pExtendList.BackgroundImage"), System.Drawing.Image)
        Me.pExtendList.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.TableLayoutPanel1.SetColumnSpan(Me.pExtendList, 2)
        Me.pExtendList.Cursor = System.Windows.Forms.Cursors.SizeNS
        Me.pExtendList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pExtendList.Location = New System.Drawing.Point(0, 131)
        Me.pExtendList.Margin = New System.Windows.Forms.Padding(0)
        Me.pExtendList.Name = "pExtendList"
        Me.pExtendList.Size = New System.Drawing.Size(296, 14)
        Me.pExtendList.TabIndex = 36
        '
        'pColor
        '
        Me.pColor.BackColor = System.Drawing.Color.Green
        Me.pColor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pColor.Location = New System.Drawing.Point(0, 0)
        Me.pColor.Margin = New System.Windows.Forms.Padding(0)
        Me.pColor.Name = "pColor"
        Me.pColor.Size = New System.Drawing.Size(20, 131)
        Me.pColor.TabIndex = 38
        '
        'SceneSelectionCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.pSelectionBox)
        Me.Name = "SceneSelectionCtrl"
        Me.Size = New System.Drawing.Size(296, 145)
        Me.CMS_Box.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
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
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel

End Class
End Namespace
