Imports System

Namespace Melvirix.Mustering.Dashboard
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainMenu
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainMenu))
        Me.picUOLogo = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.llSettings = New System.Windows.Forms.LinkLabel()
        Me.btnObservations = New System.Windows.Forms.Button()
        Me.btnPersonnel = New System.Windows.Forms.Button()
        CType(Me.picUOLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picUOLogo
        '
        Me.picUOLogo.Image = Global.ResourceAccess.AppResources.MelvirixLogo1
        Me.picUOLogo.InitialImage = Global.ResourceAccess.AppResources.MelvirixLogo1
        Me.picUOLogo.Location = New System.Drawing.Point(2, 1)
        Me.picUOLogo.Name = "picUOLogo"
        Me.picUOLogo.Size = New System.Drawing.Size(142, 60)
        Me.picUOLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picUOLogo.TabIndex = 0
        Me.picUOLogo.TabStop = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(150, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(217, 60)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Personnel And Observations Dashboard"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnExit
        '
        Me.btnExit.BackColor = System.Drawing.Color.LightSlateGray
        Me.btnExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.Location = New System.Drawing.Point(94, 431)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(166, 70)
        Me.btnExit.TabIndex = 4
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = False
        '
        'llSettings
        '
        Me.llSettings.AutoSize = True
        Me.llSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llSettings.Location = New System.Drawing.Point(137, 609)
        Me.llSettings.Name = "llSettings"
        Me.llSettings.Size = New System.Drawing.Size(70, 20)
        Me.llSettings.TabIndex = 5
        Me.llSettings.TabStop = True
        Me.llSettings.Text = "Settings"
        Me.llSettings.Visible = True
        '
        'btnObservations
        '
        Me.btnObservations.BackColor = System.Drawing.Color.LightSlateGray
        Me.btnObservations.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnObservations.Location = New System.Drawing.Point(94, 155)
        Me.btnObservations.Name = "btnObservations"
        Me.btnObservations.Size = New System.Drawing.Size(166, 70)
        Me.btnObservations.TabIndex = 6
        Me.btnObservations.Text = "Observations"
        Me.btnObservations.UseVisualStyleBackColor = False
        '
        'btnPersonnel
        '
        Me.btnPersonnel.BackColor = System.Drawing.Color.LightSlateGray
        Me.btnPersonnel.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPersonnel.Location = New System.Drawing.Point(94, 277)
        Me.btnPersonnel.Name = "btnPersonnel"
        Me.btnPersonnel.Size = New System.Drawing.Size(166, 70)
        Me.btnPersonnel.TabIndex = 7
        Me.btnPersonnel.Text = "Personnel"
        Me.btnPersonnel.UseVisualStyleBackColor = False
        '
        'frmMainMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.RoyalBlue
        Me.ClientSize = New System.Drawing.Size(370, 638)
        Me.Controls.Add(Me.btnPersonnel)
        Me.Controls.Add(Me.btnObservations)
        Me.Controls.Add(Me.llSettings)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.picUOLogo)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(5, 5)
        Me.Name = "frmMainMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Start Up"
        CType(Me.picUOLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picUOLogo As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents llSettings As System.Windows.Forms.LinkLabel
    Friend WithEvents btnObservations As System.Windows.Forms.Button
    Friend WithEvents btnPersonnel As System.Windows.Forms.Button
End Class
End Namespace
