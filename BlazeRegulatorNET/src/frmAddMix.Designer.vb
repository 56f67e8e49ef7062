Option Strict Off
Option Explicit On
Partial Class frmAddMix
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
    Friend WithEvents lstMaps As System.Windows.Forms.ListBox
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lstMaps = New System.Windows.Forms.ListBox
        Me.btOK = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lstMaps
        '
        Me.lstMaps.Location = New System.Drawing.Point(8, 8)
        Me.lstMaps.Name = "lstMaps"
        Me.lstMaps.Size = New System.Drawing.Size(232, 264)
        Me.lstMaps.TabIndex = 0
        '
        'btOK
        '
        Me.btOK.Location = New System.Drawing.Point(104, 280)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(64, 24)
        Me.btOK.TabIndex = 0
        Me.btOK.Text = "Add"
        '
        'btCancel
        '
        Me.btCancel.Location = New System.Drawing.Point(176, 280)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(64, 24)
        Me.btCancel.TabIndex = 2
        Me.btCancel.Text = "Done"
        '
        'frmAddMix
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(248, 310)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btCancel, Me.btOK, Me.lstMaps})
        Me.Name = "frmAddMix"
        Me.Text = "FDS Mix Browser"
        Me.ResumeLayout(False)

    End Sub
End Class
