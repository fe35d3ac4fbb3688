Imports System.IO
Imports Telvilor.WebGenerator

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region " Memeber Variables - Form Controls "


#End Region

#Region " Member Variables "


#End Region

#Region "Constructor"


#End Region

#Region " Member Constants "



#End Region

#Region " Member Variables - Configuration File "

#End Region

#Region " Member Variables - Properties "


#End Region


#Region "Form Controls Definitions"
#End Region

End Class
