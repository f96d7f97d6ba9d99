Imports System.Security.Cryptography
Imports System.Web
Imports System.Xml.Serialization
Imports AForge.Video.DirectShow
Imports Microsoft.Win32

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

End Class
