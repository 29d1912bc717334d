<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSetting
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSetting))
        Me.TBALANCE = New System.Windows.Forms.TrackBar()
        Me.LBALANCE = New System.Windows.Forms.Label()
        Me.CRESET = New System.Windows.Forms.CheckBox()
        CType(Me.TBALANCE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TBALANCE
        '
        Me.TBALANCE.Location = New System.Drawing.Point(-6, 18)
        Me.TBALANCE.Maximum = 100
        Me.TBALANCE.Minimum = -100
        Me.TBALANCE.Name = "TBALANCE"
        Me.TBALANCE.Size = New System.Drawing.Size(391, 45)
        Me.TBALANCE.TabIndex = 0
        '
        'LBALANCE
        '
        Me.LBALANCE.AutoSize = True
        Me.LBALANCE.Location = New System.Drawing.Point(-1, 0)
        Me.LBALANCE.Name = "LBALANCE"
        Me.LBALANCE.Size = New System.Drawing.Size(85, 13)
        Me.LBALANCE.TabIndex = 1
        Me.LBALANCE.Text = "Setting Balance:"
        '
        'CRESET
        '
        Me.CRESET.AutoSize = True
        Me.CRESET.Location = New System.Drawing.Point(331, 1)
        Me.CRESET.Name = "CRESET"
        Me.CRESET.Size = New System.Drawing.Size(54, 17)
        Me.CRESET.TabIndex = 2
        Me.CRESET.Text = "Reset"
        Me.CRESET.UseVisualStyleBackColor = True
        '
        'FormSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(379, 53)
        Me.Controls.Add(Me.CRESET)
        Me.Controls.Add(Me.LBALANCE)
        Me.Controls.Add(Me.TBALANCE)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FormSetting"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Settings"
        CType(Me.TBALANCE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TBALANCE As System.Windows.Forms.TrackBar
    Friend WithEvents LBALANCE As System.Windows.Forms.Label
    Friend WithEvents CRESET As System.Windows.Forms.CheckBox
End Class
