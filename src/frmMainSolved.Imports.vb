Imports FlatComboBox
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility
Imports Lybra.Forms
Imports Lybra.Forms.Controls
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System

Partial Public Class frmMainSolved
    Inherits System.Windows.Forms.Form


End Class
