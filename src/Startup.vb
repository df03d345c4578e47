' Runs the message loop on a Form1 built from command-line arguments.
Imports System.Windows.Forms

Public Class Startup
    Public Shared Sub Main(ByVal args As String())
        Application.Run(New Form1(args))
    End Sub
End Class
