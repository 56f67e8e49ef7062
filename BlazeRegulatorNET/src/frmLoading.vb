Option Strict Off
Option Explicit On
Public Class frmLoading
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmLoading_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        System.Windows.Forms.Application.DoEvents()
        ' ProductVersion comes from the assembly's version attributes and is appended to the form
        ' title.
        Me.Text = Me.Text & " Version " & System.Windows.Forms.Application.ProductVersion.ToString
    End Sub
End Class
