Namespace Melvirix.Mustering.Dashboard
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class illAboutBox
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.lblHardwareKey = New System.Windows.Forms.Label()
        Me.txtHardwareKey = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(12, 12)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(400, 60)
        Me.lblMessage.TabIndex = 0
        '
        'lblHardwareKey
        '
        Me.lblHardwareKey.AutoSize = True
        Me.lblHardwareKey.Location = New System.Drawing.Point(12, 82)
        Me.lblHardwareKey.Name = "lblHardwareKey"
        Me.lblHardwareKey.TabIndex = 1
        Me.lblHardwareKey.Text = "Hardware key:"
        '
        'txtHardwareKey
        '
        Me.txtHardwareKey.Location = New System.Drawing.Point(12, 100)
        Me.txtHardwareKey.Name = "txtHardwareKey"
        Me.txtHardwareKey.ReadOnly = True
        Me.txtHardwareKey.Size = New System.Drawing.Size(400, 20)
        Me.txtHardwareKey.TabIndex = 2
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(337, 136)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        '
        'illAboutBox
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 171)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtHardwareKey)
        Me.Controls.Add(Me.lblHardwareKey)
        Me.Controls.Add(Me.lblMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "illAboutBox"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "License"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents lblHardwareKey As System.Windows.Forms.Label
    Friend WithEvents txtHardwareKey As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
End Namespace
