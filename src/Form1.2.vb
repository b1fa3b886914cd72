Imports System.IO.Ports
Imports Microsoft.Win32
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

End Class
