<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Disclaimer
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
        Me.lblDisclaimer = New System.Windows.Forms.Label
        Me.cmdAccept = New System.Windows.Forms.Button
        Me.cmdDecline = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblDisclaimer
        '
        Me.lblDisclaimer.Location = New System.Drawing.Point(12, 12)
        Me.lblDisclaimer.Name = "lblDisclaimer"
        Me.lblDisclaimer.Size = New System.Drawing.Size(360, 90)
        Me.lblDisclaimer.TabIndex = 0
        Me.lblDisclaimer.Text = "The results of this software are estimates intended for planning purposes only. " & _
            "The user remains responsible for any decision based on them."
        '
        'cmdAccept
        '
        Me.cmdAccept.Location = New System.Drawing.Point(104, 112)
        Me.cmdAccept.Name = "cmdAccept"
        Me.cmdAccept.Size = New System.Drawing.Size(85, 32)
        Me.cmdAccept.TabIndex = 1
        Me.cmdAccept.Text = "Accept"
        Me.cmdAccept.UseVisualStyleBackColor = True
        '
        'cmdDecline
        '
        Me.cmdDecline.Location = New System.Drawing.Point(195, 112)
        Me.cmdDecline.Name = "cmdDecline"
        Me.cmdDecline.Size = New System.Drawing.Size(85, 32)
        Me.cmdDecline.TabIndex = 2
        Me.cmdDecline.Text = "Decline"
        Me.cmdDecline.UseVisualStyleBackColor = True
        '
        'Disclaimer
        '
        Me.AcceptButton = Me.cmdAccept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdDecline
        Me.ClientSize = New System.Drawing.Size(384, 156)
        Me.Controls.Add(Me.cmdDecline)
        Me.Controls.Add(Me.cmdAccept)
        Me.Controls.Add(Me.lblDisclaimer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Disclaimer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Disclaimer"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblDisclaimer As System.Windows.Forms.Label
    Friend WithEvents cmdAccept As System.Windows.Forms.Button
    Friend WithEvents cmdDecline As System.Windows.Forms.Button
End Class
