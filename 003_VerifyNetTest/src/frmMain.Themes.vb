Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports DevExpress.XtraBars
Imports System.Math
Imports DevExpress.Skins
Imports DevExpress.LookAndFeel
Imports easendmail
Imports System.net.mail

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Themes"
#Region " Property : Theme Menu-Items "


#End Region
#End Region


End Class
