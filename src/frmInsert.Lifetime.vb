Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Partial Public Class frmInsert
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()

        ' These defaults are set before InitializeComponent, so anything that runs during it reads
        ' defined values, and any value InitializeComponent assigns to these members replaces
        ' them.
        WhichScreen = 0
        StartText = ""
        DoErase = False
        QIHidden = False

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose; on the finalizer path,
        ' where disposing is False, they may already have been finalized and must not be touched.
        If disposing Then
            ' components may be Nothing, so it is checked before use.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Dispose is called on both paths so the control's own resources, including its
        ' window handle, are always released.
        MyBase.Dispose(disposing)
    End Sub

End Class
