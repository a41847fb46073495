<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.components = New System.ComponentModel.Container
        Me.txtAlert = New System.Windows.Forms.TextBox
        Me.btnConfiguration = New System.Windows.Forms.Button
        Me.tmrRSS = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'txtAlert
        '
        Me.txtAlert.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAlert.Location = New System.Drawing.Point(12, 12)
        Me.txtAlert.Multiline = True
        Me.txtAlert.Name = "txtAlert"
        Me.txtAlert.ReadOnly = True
        Me.txtAlert.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAlert.Size = New System.Drawing.Size(410, 210)
        Me.txtAlert.TabIndex = 1
        '
        'btnConfiguration
        '
        Me.btnConfiguration.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConfiguration.Location = New System.Drawing.Point(322, 231)
        Me.btnConfiguration.Name = "btnConfiguration"
        Me.btnConfiguration.Size = New System.Drawing.Size(100, 23)
        Me.btnConfiguration.TabIndex = 0
        Me.btnConfiguration.Text = "Configuration"
        Me.btnConfiguration.UseVisualStyleBackColor = True
        '
        'tmrRSS
        '
        Me.tmrRSS.Enabled = True
        Me.tmrRSS.Interval = 30000
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 262)
        Me.Controls.Add(Me.btnConfiguration)
        Me.Controls.Add(Me.txtAlert)
        Me.Name = "Form1"
        Me.Text = "LiveAlert"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtAlert As System.Windows.Forms.TextBox
    Friend WithEvents btnConfiguration As System.Windows.Forms.Button
    Friend WithEvents tmrRSS As System.Windows.Forms.Timer

End Class
