Imports Microsoft.Office.Interop
Imports System.ServiceProcess
Imports System.IO.Compression


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

End Class
