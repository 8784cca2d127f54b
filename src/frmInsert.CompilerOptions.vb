Option Strict Off
Option Explicit On

Partial Public Class frmInsert
    Inherits System.Windows.Forms.UserControl
#Region " Windows Form Designer generated code "

#End Region

End Class
