#Region " Imports "

Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.ComponentModel
Imports Lorravo
Imports System.EventArgs
Imports ICSharpCode.SharpZipLib.Zip
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared
Imports Crownwood.Magic.Docking
Imports System.Web.HttpServerUtility

#End Region

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region
End Class
