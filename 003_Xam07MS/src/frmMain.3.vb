Option Strict Off
Option Explicit On 
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports SearchTreeLib
Imports System.Drawing.Printing

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "コントロール定義"


#End Region


End Class
