Option Strict On
Option Explicit On
Imports System.Deployment.Application


Imports System.Drawing.Printing
Imports System.Web
Imports LandeLor.TemplatePrintService
Imports Microsoft.Xam07M_Images

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

#End Region


End Class
