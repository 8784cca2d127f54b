Imports System.IO
Imports algebra2Solved06
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6.Support

''' <summary>
''' Help opens in frmBrowser: basEffects.LaunchHelp takes a page under the Help folder next to the
''' program, with an optional #anchor, and the browser shows that page scrolled to the anchor.
''' The user guide opens in the same browser, as Help > User Guide does.
''' </summary>
Public Class HelpTests

    ' xunit runs a shadow copy of the program, away from the Help and Resources files the build puts
    ' beside it, so these are copied to where GetPath looks.
    Shared Sub New()
        Dim built As String = AppDomain.CurrentDomain.BaseDirectory
        For Each name As String In Directory.GetFiles(Path.Combine(built, "Help")).Append(Path.Combine(built, "Resources", "manual.pdf"))
            Dim target As String = Path.Combine(VB6.GetPath(), name.Substring(built.Length).TrimStart("/"c))
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            If Not File.Exists(target) Then File.Copy(name, target)
        Next
    End Sub

    Private Shared Function Browser(frm As frmBrowser) As AxSHDocVw.AxWebBrowser
        Return frm.Controls.OfType(Of AxSHDocVw.AxWebBrowser)().Single()
    End Function

    ' The text from the caret on, where the browser has scrolled to.
    Private Shared Function ShownAtCaret(frm As frmBrowser) As String
        Dim page As TextBox = CType(Browser(frm).Controls(0), TextBox)
        Return page.Text.Substring(page.SelectionStart)
    End Function

    <Theory>
    <InlineData("Options.htm#Graph_Options", "Options - Graph Options", "Graph Options")>
    <InlineData("Getting_Started.htm", "Getting Started", "Getting Started")>
    Public Sub LaunchHelpOpensThePageAtItsAnchor(url As String, title As String, shown As String)
        LaunchHelp(url)
        Using frm As frmBrowser = Application.OpenForms.OfType(Of frmBrowser)().Last()
            Assert.Equal(title, frm.Text)
            Assert.EndsWith("\Help\" & url, Browser(frm).LocationURL)
            Assert.StartsWith(shown, ShownAtCaret(frm))
        End Using
    End Sub

    <Fact>
    Public Sub BackAndForwardRetraceThePages()
        Dim first As String = VB6.GetPath() & "\Help\Polynomials.htm"
        Dim second As String = VB6.GetPath() & "\Help\Fractions.htm"
        Using frm As New frmBrowser()
            Dim back As Control = frm.Controls.Find("BackButton", True)(0)
            frm.Show()
            frm.NavigateTo(first)
            frm.NavigateTo(second)
            Assert.True(back.Enabled)
            frm.GoBack()
            Assert.Equal(first, Browser(frm).LocationURL)
            frm.GoBack()
            Assert.False(back.Enabled)
            frm.GoForward()
            Assert.Equal(second, Browser(frm).LocationURL)
        End Using
    End Sub

    <Fact>
    Public Sub UserGuideOpens()
        Using frm As New frmBrowser()
            frm.NavigateTo(VB6.GetPath() & "\Resources\manual.pdf")
            Assert.StartsWith("Algebra 2 Solved! User Guide", ShownAtCaret(frm))
        End Using
    End Sub

    ' Check for updates sends the date whatever separators the short date format uses.
    <Fact>
    Public Sub CheckForUpdatesOpensTheUpdatePage()
        Dim saved As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Using main As New frmMainSolved
            Try
                Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("ru-RU")
                main.GetType().GetMethod("MenuItem83_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, {main, EventArgs.Empty})
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = saved
            End Try
            Using frm As frmBrowser = Application.OpenForms.OfType(Of frmBrowser)().Last()
                Assert.EndsWith("?sta=" & CLng(Today.ToString("ddMMyyyy")) * 2, frm.Controls.Find("FlatComboBox6", True)(0).Text)
            End Using
        End Using
    End Sub

    ' "Default Browser >>" hands the window's address to the system's browser; BROWSER names a
    ' script that writes down what it is given.
    <Fact>
    Public Sub DefaultBrowserIsGivenTheAddress()
        Dim script As String = Path.GetTempFileName()
        Dim opened As String = script & ".txt"
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ""$@"" >> " & opened & vbLf)
        Process.Start("chmod", "+x " & script).WaitForExit()
        Environment.SetEnvironmentVariable("BROWSER", script)
        Using frm As New frmBrowser()
            frm.Show()
            frm.NavigateTo("http://www.mathsolver.example/algebra_2.htm")
            Dim link As LinkLabel = CType(frm.Controls.Find("LabelDefault", True)(0), LinkLabel)
            GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
        End Using
        Dim waited As Integer = 0
        While Not File.Exists(opened) AndAlso waited < 100
            Threading.Thread.Sleep(100)
            waited += 1
        End While
        Assert.Equal("http://www.mathsolver.example/algebra_2.htm", File.ReadAllText(opened).Trim())
    End Sub

End Class
