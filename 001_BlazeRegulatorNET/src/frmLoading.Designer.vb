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
End Class
