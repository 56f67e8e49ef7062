Imports System.Threading.Thread
Imports System.io
Imports BlazeRegulator_.NET.Ladder

Partial Public Class frmStartup
    Inherits System.Windows.Forms.Form

End Class
