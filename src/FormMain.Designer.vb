<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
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
        Me.AddReference_Button = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'AddReference_Button
        '
        Me.AddReference_Button.Location = New System.Drawing.Point(12, 12)
        Me.AddReference_Button.Name = "AddReference_Button"
        Me.AddReference_Button.Size = New System.Drawing.Size(120, 23)
        Me.AddReference_Button.TabIndex = 0
        Me.AddReference_Button.Text = "Add Reference..."
        Me.AddReference_Button.UseVisualStyleBackColor = True
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(435, 315)
        Me.Controls.Add(Me.AddReference_Button)
        Me.Name = "FormMain"
        Me.Text = "Compiler"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AddReference_Button As System.Windows.Forms.Button
End Class
