' Hosts an ActiveX web browser control behind a small toolbar with Back, Forward, Go, Stop,
' Refresh, print commands and an address combo box. NavigateTo, GoBack and GoForward drive the
' control, and its events report back: BeforeNavigate2 shows a loading image, and
' NavigateComplete2 records each new address in two combo boxes, enables Back and writes the
' address to gSerialURL and gPageisLoaded. CanGoBack and CanGoForward mirror the buttons' enabled
' state so that Activated can restore it, and each button's image follows its enabled state.
Imports SHDocVw

Partial Public Class frmBrowser
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set alongside BackButton.Enabled wherever that changes, so Activated can reapply it.
    ''' </summary>
    Private CanGoBack As Boolean = False
    Private CanGoForward As Boolean = False
    ''' <summary>
    ''' Last completed address, compared in NavigateComplete2 so a repeat completion of the same
    ''' page leaves the combo boxes alone.
    ''' </summary>
    Private SavePreviousPage As String = ""

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmBrowser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The window title is whatever the caller placed in Tag before the form loaded.
        Me.Text = Me.Tag
        Me.PanelLoad.Refresh()
    End Sub

    Public Sub NavigateTo(ByVal GetPage As String)
        Try
            ' Failures are swallowed; any outcome shows up only through the control's navigation
            ' events.
            Call AxWebBrowser1.Navigate(GetPage)
        Catch ex As Exception

        End Try
    End Sub

    Public Sub GoBack()
        Try
            ' With no history entry the control raises an exception, and the catch disables Back.
            ' A successful step back means there is a page to go forward to.
            Call AxWebBrowser1.GoBack()
            Me.ForwardButton.Enabled = True
            CanGoForward = True
        Catch ex As Exception
            Me.BackButton.Enabled = False
            CanGoBack = False
        End Try
    End Sub


    Public Sub GoForward()
        Try
            Call AxWebBrowser1.GoForward()
            Me.BackButton.Enabled = True
            CanGoBack = True
        Catch ex As Exception
            Me.ForwardButton.Enabled = False
            CanGoForward = False
        End Try

    End Sub

    Public Sub PrintIt()
        ' DODEFAULT lets the control decide whether to show its dialog.
        AxWebBrowser1.ExecWB(OLECMDID.OLECMDID_PRINT, OLECMDEXECOPT.OLECMDEXECOPT_DODEFAULT)
    End Sub

    Public Sub PrintPreview()
        AxWebBrowser1.ExecWB(OLECMDID.OLECMDID_PRINTPREVIEW, OLECMDEXECOPT.OLECMDEXECOPT_DODEFAULT)
    End Sub

    Public Sub PageSetup()
        AxWebBrowser1.ExecWB(OLECMDID.OLECMDID_PAGESETUP, OLECMDEXECOPT.OLECMDEXECOPT_DODEFAULT)
    End Sub

    Private Sub AxWebBrowser1_BeforeNavigate2(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_BeforeNavigate2Event) Handles AxWebBrowser1.BeforeNavigate2
        ' Hidden again in NavigateComplete2; the Refresh repaints the panel at once, before the
        ' page loads.
        Me.LoadingImage.Visible = True
        Me.PanelLoad.Refresh()
    End Sub

    Private Sub frmBrowser_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Reapplies the saved flags each time the form regains focus.
        Me.BackButton.Enabled = CanGoBack
        Me.ForwardButton.Enabled = CanGoForward
    End Sub

    Private Sub AxWebBrowser1_ProgressChange(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_ProgressChangeEvent) Handles AxWebBrowser1.ProgressChange
        Me.PanelLoad.Refresh()
    End Sub

    Private Sub AxWebBrowser1_NavigateComplete2(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_NavigateComplete2Event) Handles AxWebBrowser1.NavigateComplete2
        If SavePreviousPage <> AxWebBrowser1.LocationURL Then


            Me.FlatComboBox6.Text = AxWebBrowser1.LocationURL
            Me.ComboBox1.Text = AxWebBrowser1.LocationURL

            ' FindStringExact gives -1 when no item matches, so each address is added once. Both
            ' combo boxes are filled together and stay in step.
            Dim Returnposition As Integer = Me.FlatComboBox6.FindStringExact(AxWebBrowser1.LocationURL)
            If Returnposition = -1 Then
                Me.FlatComboBox6.Items.Add(AxWebBrowser1.LocationURL)
                Me.ComboBox1.Items.Add(AxWebBrowser1.LocationURL)
                ' Selects the entry just appended at the end.
                FlatComboBox6.SelectedIndex = FlatComboBox6.Items.Count - 1
            End If
            ' Example: after visiting A then B, ComboBox1 holds [A, B], Count 2 > 1, so Back is
            ' enabled.
            If ComboBox1.Items.Count > 1 Then
                BackButton.Enabled = True
                CanGoBack = True
            End If
        End If
        ' Saved even when unchanged, so the next completion compares against the latest address.
        SavePreviousPage = AxWebBrowser1.LocationURL
        LoadingImage.Visible = False

        ' Publishes the loaded address and a loaded flag to code outside this form.
        gSerialURL = AxWebBrowser1.LocationURL
        gPageisLoaded = True

    End Sub


    Private Sub GoButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GoButton.Click
        Me.NavigateTo(FlatComboBox6.Text)
    End Sub

    Private Sub StopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopButton.Click
        AxWebBrowser1.Stop()
    End Sub

    Private Sub RefreshButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshButton.Click
        AxWebBrowser1.Refresh2()
    End Sub

    Private Sub FlatComboBox6_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatComboBox6.Leave
        ' Collapses the drop-down list when focus moves elsewhere.
        FlatComboBox6.DroppedDown = False
    End Sub


    Private Sub BackButton_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.EnabledChanged
        If Me.BackButton.Enabled = True Then
            ' ImageList3 holds Back enabled/disabled at 0/1 and Forward enabled/disabled at 2/3.
            Me.BackButton.Image = Me.ImageList3.Images(0)
        Else
            Me.BackButton.Image = Me.ImageList3.Images(1)
        End If
    End Sub

    Private Sub ForwardButton_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForwardButton.EnabledChanged

        If Me.ForwardButton.Enabled = True Then
            Me.ForwardButton.Image = Me.ImageList3.Images(2)
        Else
            Me.ForwardButton.Image = Me.ImageList3.Images(3)
        End If
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        Call GoBack()
    End Sub

    Private Sub ForwardButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForwardButton.Click
        Call GoForward()
    End Sub

    Private Sub LabelDefault_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LabelDefault.LinkClicked
        ' Type.GetType finds Mono.Runtime only when running under Mono.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then
            Process.Start("xdg-open", Me.FlatComboBox6.Text) ' Mono finds the opener for an address but never runs it
        Else
            ' Outside Mono the address itself is started, leaving the system to pick the handler.
            Process.Start(Me.FlatComboBox6.Text)
        End If
    End Sub
End Class
