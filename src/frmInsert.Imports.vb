Imports System.Math
Imports System.Drawing
Imports Lybra.Forms.Controls
Imports System.ComponentModel

Partial Public Class frmInsert
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer

#End Region
End Class
