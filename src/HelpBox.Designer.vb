<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HelpBox
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ButtonUpdate = New System.Windows.Forms.Button
        Me.ButtonClose = New System.Windows.Forms.Button
        Me.ButtonSuggestion = New System.Windows.Forms.Button
        Me.TextBoxContent = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'ButtonUpdate
        '
        Me.ButtonUpdate.Location = New System.Drawing.Point(468, 273)
        Me.ButtonUpdate.Name = "ButtonUpdate"
        Me.ButtonUpdate.Size = New System.Drawing.Size(71, 27)
        Me.ButtonUpdate.TabIndex = 2
        Me.ButtonUpdate.Text = "检测更新"
        Me.ButtonUpdate.UseVisualStyleBackColor = True
        '
        'ButtonClose
        '
        Me.ButtonClose.Location = New System.Drawing.Point(284, 273)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(71, 27)
        Me.ButtonClose.TabIndex = 0
        Me.ButtonClose.Text = "关闭"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'ButtonSuggestion
        '
        Me.ButtonSuggestion.Location = New System.Drawing.Point(376, 273)
        Me.ButtonSuggestion.Name = "ButtonSuggestion"
        Me.ButtonSuggestion.Size = New System.Drawing.Size(71, 27)
        Me.ButtonSuggestion.TabIndex = 1
        Me.ButtonSuggestion.Text = "意见反馈"
        Me.ButtonSuggestion.UseVisualStyleBackColor = True
        '
        'TextBoxContent
        '
        Me.TextBoxContent.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TextBoxContent.Location = New System.Drawing.Point(12, 11)
        Me.TextBoxContent.Multiline = True
        Me.TextBoxContent.Name = "TextBoxContent"
        Me.TextBoxContent.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxContent.Size = New System.Drawing.Size(548, 245)
        Me.TextBoxContent.TabIndex = 3
        '
        'HelpBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(574, 316)
        Me.Controls.Add(Me.TextBoxContent)
        Me.Controls.Add(Me.ButtonSuggestion)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.ButtonUpdate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "HelpBox"
        Me.Padding = New System.Windows.Forms.Padding(9, 8, 9, 8)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "HelpBox"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonUpdate As System.Windows.Forms.Button
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents ButtonSuggestion As System.Windows.Forms.Button
    Friend WithEvents TextBoxContent As System.Windows.Forms.TextBox

End Class
