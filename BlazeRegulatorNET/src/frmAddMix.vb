' A dialog that lists the .mix files in a game directory's Data folder and copies the chosen name
' into the startup form's lstGameMaps list. ShowMapBrowser must run first, because it stores the
' parent form that the OK handler writes to.
Option Strict Off
Option Explicit On
Public Class frmAddMix
	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

    Private MainForm As frmStartup
    Public Function ShowMapBrowser(ByVal FDSDir As String, ByVal parentform As System.Windows.Forms.Form)
        ' With Option Strict Off this is a runtime cast, so the passed form must be a frmStartup.
        MainForm = parentform
        Dim filename As String = ""
        ' "Data\" is appended directly, so FDSDir must already end with a path separator; Dir()
        ' with no argument returns the next match and "" when none remain.
        filename = Dir(FDSDir & "Data\*.mix")
        Do
            If filename = "" Then
                Exit Do
            End If
            lstMaps.Items.Add(filename)
            filename = Dir()
        Loop
    End Function
    Private Sub btOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOK.Click
        ' OK leaves the dialog open, so each click adds the selected name again.
        If lstMaps.SelectedIndex >= 0 Then
            MainForm.lstGameMaps.Items.Add(lstMaps.Items.Item(lstMaps.SelectedIndex))
        End If
    End Sub
    Private Sub btCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Me.Dispose()
    End Sub
    Private Sub lstMaps_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstMaps.DoubleClick
        btOK_Click(sender, e)
    End Sub
End Class
