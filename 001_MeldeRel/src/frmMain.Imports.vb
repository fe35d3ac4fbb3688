Imports System
Imports System.Net.Sockets
Imports System.IO.Ports
Imports System.Xml.XPath
Imports Microsoft.Win32
Imports System.Xml.Serialization
Imports System.Xml.Schema
Imports System.Net.Mail
Imports Ionic.Zip
Imports Telvilor.WebGenerator
Imports System.Threading.Thread


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

End Class
