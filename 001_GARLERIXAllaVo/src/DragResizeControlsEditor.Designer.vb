<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DragResizeControlsEditor
  Inherits System.Windows.Forms.Form

  'Form remplace la méthode Dispose pour nettoyer la liste des composants.
  <System.Diagnostics.DebuggerNonUserCode()>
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
  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Me.lblSubtitle = New System.Windows.Forms.Label()
    Me.btnOkay = New System.Windows.Forms.Button()
    Me.lblTitle = New System.Windows.Forms.Label()
    Me.flpControls = New System.Windows.Forms.Panel()
    Me.SuspendLayout()
    '
    'lblSubtitle
    '
    Me.lblSubtitle.AutoSize = True
    Me.lblSubtitle.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblSubtitle.ForeColor = System.Drawing.Color.DimGray
    Me.lblSubtitle.Location = New System.Drawing.Point(9, 30)
    Me.lblSubtitle.Name = "lblSubtitle"
    Me.lblSubtitle.Size = New System.Drawing.Size(283, 13)
    Me.lblSubtitle.TabIndex = 2
    Me.lblSubtitle.Text = "These controls will be draggable/resizable at runtime:"
    '
    'btnOkay
    '
    Me.btnOkay.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnOkay.Cursor = System.Windows.Forms.Cursors.Arrow
    Me.btnOkay.Font = New System.Drawing.Font("Segoe UI", 9.0!)
    Me.btnOkay.Location = New System.Drawing.Point(12, 311)
    Me.btnOkay.Name = "btnOkay"
    Me.btnOkay.Size = New System.Drawing.Size(286, 26)
    Me.btnOkay.TabIndex = 3
    Me.btnOkay.Text = "Ok"
    Me.btnOkay.UseVisualStyleBackColor = True
    '
    'lblTitle
    '
    Me.lblTitle.AutoSize = True
    Me.lblTitle.Font = New System.Drawing.Font("Segoe UI", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblTitle.ForeColor = System.Drawing.Color.Black
    Me.lblTitle.Location = New System.Drawing.Point(7, 6)
    Me.lblTitle.Name = "lblTitle"
    Me.lblTitle.Size = New System.Drawing.Size(261, 25)
    Me.lblTitle.TabIndex = 4
    Me.lblTitle.Text = "Select controls to drag/resize:"
    '
    'flpControls
    '
    Me.flpControls.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.flpControls.AutoScroll = True
    Me.flpControls.Location = New System.Drawing.Point(12, 50)
    Me.flpControls.Name = "flpControls"
    Me.flpControls.Size = New System.Drawing.Size(286, 258)
    Me.flpControls.TabIndex = 5
    '
    'DragResizeControlsEditor
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(310, 342)
    Me.ControlBox = False
    Me.Controls.Add(Me.flpControls)
    Me.Controls.Add(Me.lblTitle)
    Me.Controls.Add(Me.btnOkay)
    Me.Controls.Add(Me.lblSubtitle)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "DragResizeControlsEditor"
    Me.ShowIcon = False
    Me.ShowInTaskbar = False
    Me.Text = "RotationEditor"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

  Friend WithEvents lblSubtitle As Label
  Friend WithEvents btnOkay As Button
  Friend WithEvents lblTitle As Label
  Friend WithEvents flpControls As Panel
End Class
