Option Strict Off
Option Explicit On
Partial Class frmLoading
    Inherits System.Windows.Forms.Form
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblLoadingText As System.Windows.Forms.Label
    Friend WithEvents pbLoadingBar As System.Windows.Forms.ProgressBar
    Friend WithEvents pctLogo As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblLoadingText = New System.Windows.Forms.Label
        Me.pbLoadingBar = New System.Windows.Forms.ProgressBar
        Me.pctLogo = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'pctLogo
        '
        Me.pctLogo.Location = New System.Drawing.Point(8, 8)
        Me.pctLogo.Name = "pctLogo"
        Me.pctLogo.Size = New System.Drawing.Size(336, 64)
        Me.pctLogo.TabIndex = 0
        '
        'lblLoadingText
        '
        Me.lblLoadingText.Location = New System.Drawing.Point(8, 80)
        Me.lblLoadingText.Name = "lblLoadingText"
        Me.lblLoadingText.Size = New System.Drawing.Size(336, 16)
        Me.lblLoadingText.TabIndex = 1
        Me.lblLoadingText.Text = "Loading..."
        '
        'pbLoadingBar
        '
        Me.pbLoadingBar.Location = New System.Drawing.Point(8, 104)
        Me.pbLoadingBar.Name = "pbLoadingBar"
        Me.pbLoadingBar.Size = New System.Drawing.Size(336, 16)
        Me.pbLoadingBar.TabIndex = 2
        '
        'frmLoading
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(352, 128)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.pbLoadingBar, Me.lblLoadingText, Me.pctLogo})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmLoading"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Blaze Regulator .NET"
        Me.ResumeLayout(False)

    End Sub
End Class
