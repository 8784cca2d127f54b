' Stand-in for the outside library AxSHDocVw (the Windows Forms wrapper of the Internet Explorer
' WebBrowser ActiveX control, not available here). No HTML renderer: AxWebBrowser keeps the address
' and the back/forward history, raises BeforeNavigate2 / ProgressChange / NavigateComplete2 on each
' navigation, and shows a local page as plain text (tags stripped) in a read-only text box, scrolled
' to the #anchor the address names. A simple PDF (uncompressed text) is shown as its text. An
' address it cannot fetch (http and other schemes) is shown as a page that cannot be displayed.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Namespace Global.AxSHDocVw

    Public Class DWebBrowserEvents2_BeforeNavigate2Event
        Inherits EventArgs
        Public pDisp As Object
        Public uRL As Object
        ''' <summary>Set to True by a handler to cancel the navigation.</summary>
        Public cancel As Boolean

        Public Sub New(ByVal pDisp As Object, ByVal uRL As Object)
            Me.pDisp = pDisp
            Me.uRL = uRL
        End Sub
    End Class

    Public Class DWebBrowserEvents2_ProgressChangeEvent
        Inherits EventArgs
        Public progress As Integer
        Public progressMax As Integer

        Public Sub New(ByVal progress As Integer, ByVal progressMax As Integer)
            Me.progress = progress
            Me.progressMax = progressMax
        End Sub
    End Class

    Public Class DWebBrowserEvents2_NavigateComplete2Event
        Inherits EventArgs
        Public pDisp As Object
        Public uRL As Object

        Public Sub New(ByVal pDisp As Object, ByVal uRL As Object)
            Me.pDisp = pDisp
            Me.uRL = uRL
        End Sub
    End Class

    Public Class AxWebBrowser
        Inherits Control
        Implements ISupportInitialize

        ' The error IE gives for "no page to go back/forward to" and for a command it cannot run.
        Private Const E_FAIL As Integer = &H80004005
        Private Const OLECMDERR_E_NOTSUPPORTED As Integer = &H80040100

        Private ReadOnly mPage As TextBox
        Private ReadOnly mHistory As New List(Of String)
        Private mIndex As Integer = -1
        Private mOcxState As AxHost.State

        Public Event BeforeNavigate2(ByVal sender As Object, ByVal e As DWebBrowserEvents2_BeforeNavigate2Event)
        Public Event ProgressChange(ByVal sender As Object, ByVal e As DWebBrowserEvents2_ProgressChangeEvent)
        Public Event NavigateComplete2(ByVal sender As Object, ByVal e As DWebBrowserEvents2_NavigateComplete2Event)

        Public Sub New()
            MyBase.New()
            mPage = New TextBox()
            mPage.Multiline = True
            mPage.ReadOnly = True
            mPage.WordWrap = True
            mPage.ScrollBars = ScrollBars.Vertical
            mPage.BackColor = SystemColors.Window
            mPage.Dock = DockStyle.Fill
            Controls.Add(mPage)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ResumeLayout(True)
        End Sub

        ''' <summary>Saved ActiveX state from the form resources; kept, not used.</summary>
        Public Property OcxState() As AxHost.State
            Get
                Return mOcxState
            End Get
            Set(ByVal value As AxHost.State)
                mOcxState = value
            End Set
        End Property

        ''' <summary>The address of the page shown ("" before the first navigation).</summary>
        Public ReadOnly Property LocationURL() As String
            Get
                If mIndex < 0 Then Return ""
                Return mHistory(mIndex)
            End Get
        End Property

        Public Sub Navigate(ByVal URL As String)
            Dim address As String = If(URL, "").Trim()
            Dim before As New DWebBrowserEvents2_BeforeNavigate2Event(Me, address)
            RaiseEvent BeforeNavigate2(Me, before)
            If before.cancel Then Exit Sub

            ' A new page drops the forward history.
            If mIndex < mHistory.Count - 1 Then mHistory.RemoveRange(mIndex + 1, mHistory.Count - mIndex - 1)
            mHistory.Add(address)
            mIndex = mHistory.Count - 1
            ShowPage(address)
        End Sub

        Public Sub GoBack()
            If mIndex <= 0 Then Throw New COMException("There is no previous page.", E_FAIL)
            mIndex -= 1
            Travel()
        End Sub

        Public Sub GoForward()
            If mIndex < 0 OrElse mIndex >= mHistory.Count - 1 Then Throw New COMException("There is no next page.", E_FAIL)
            mIndex += 1
            Travel()
        End Sub

        ''' <summary>Pages load synchronously inside Navigate, so there is never a download to stop.</summary>
        Public Sub [Stop]()
        End Sub

        ''' <summary>Reloads the current page (no navigation events, as in IE).</summary>
        Public Sub Refresh2()
            If mIndex >= 0 Then ShowText(PageText(mHistory(mIndex)))
        End Sub

        ''' <summary>Print, print preview and page setup need the IE renderer: not supported here.</summary>
        Public Sub ExecWB(ByVal cmdID As SHDocVw.OLECMDID, ByVal cmdexecopt As SHDocVw.OLECMDEXECOPT)
            Throw New COMException("The command " & cmdID.ToString() & " is not available without the Internet Explorer control.", OLECMDERR_E_NOTSUPPORTED)
        End Sub

        ' Back/Forward: IE raises BeforeNavigate2 and NavigateComplete2 for a history move too.
        Private Sub Travel()
            Dim address As String = mHistory(mIndex)
            RaiseEvent BeforeNavigate2(Me, New DWebBrowserEvents2_BeforeNavigate2Event(Me, address))
            ShowPage(address)
        End Sub

        Private Sub ShowPage(ByVal address As String)
            RaiseEvent ProgressChange(Me, New DWebBrowserEvents2_ProgressChangeEvent(0, 100))
            ShowText(PageText(address))
            RaiseEvent ProgressChange(Me, New DWebBrowserEvents2_ProgressChangeEvent(100, 100))
            RaiseEvent NavigateComplete2(Me, New DWebBrowserEvents2_NavigateComplete2Event(Me, address))
        End Sub

        ' Shows the text with the caret (and the view) at the anchor mark, or at the top.
        Private Sub ShowText(ByVal text As String)
            Dim at As Integer = Math.Max(text.IndexOf(AnchorMark), 0)
            mPage.Text = text.Replace(AnchorMark, "")
            ' Scrolls to the end first, so that the anchor comes to the top of the view, as in IE.
            mPage.SelectionStart = mPage.TextLength
            mPage.ScrollToCaret()
            mPage.SelectionStart = at
            mPage.SelectionLength = 0
            mPage.ScrollToCaret()
        End Sub

        ' Put where the page's <a name=...> for the address's #fragment stands.
        Private Const AnchorMark As Char = ChrW(&HE000)

        ' The text to show for an address: a local .htm/.html/.txt/.pdf file as text, anything else
        ' as a page that cannot be displayed.
        Private Shared Function PageText(ByVal address As String) As String
            Dim path As String = address
            Dim scheme As Integer = address.IndexOf(":"c)
            If address.StartsWith("file:", StringComparison.OrdinalIgnoreCase) Then
                Try
                    path = New Uri(address).LocalPath
                Catch ex As UriFormatException
                    path = address.Substring(5).TrimStart("/"c)
                End Try
            ElseIf scheme > 1 Then
                ' http:, https:, mailto:, ... (a single letter before ":" is a drive).
                Return CannotShow(address, "This address cannot be fetched here.")
            End If

            Dim hash As Integer = path.IndexOf("#"c)
            Dim fragment As String = ""
            If hash >= 0 Then
                fragment = path.Substring(hash + 1)
                path = path.Substring(0, hash)
            End If
            If Not File.Exists(path) Then
                ' A browser takes "\" as a path separator as well.
                Dim alt As String = path.Replace("\"c, System.IO.Path.DirectorySeparatorChar)
                If Not File.Exists(alt) Then Return CannotShow(address, "The file was not found.")
                path = alt
            End If

            Select Case System.IO.Path.GetExtension(path).ToLowerInvariant()
                Case ".htm", ".html"
                    Return HtmlToText(MarkAnchor(File.ReadAllText(path), fragment))
                Case ".txt"
                    Return File.ReadAllText(path)
                Case ".pdf"
                    Dim text As String = PdfText(File.ReadAllBytes(path))
                    If text = "" Then Return CannotShow(address, "This kind of document can only be shown by its own program.")
                    Return text
                Case Else
                    Return CannotShow(address, "This kind of document can only be shown by its own program.")
            End Select
        End Function

        Private Shared Function CannotShow(ByVal address As String, ByVal reason As String) As String
            Return "The page cannot be displayed" & vbCrLf & vbCrLf & address & vbCrLf & vbCrLf & reason
        End Function

        ' Marks the first <a name="fragment"> of the page (names compared ignoring case).
        Private Shared Function MarkAnchor(ByVal html As String, ByVal fragment As String) As String
            If fragment = "" Then Return html
            Dim a As Match = Regex.Match(html, "<a\s[^>]*\bname\s*=\s*[""']?" & Regex.Escape(fragment) & "(?=[""'\s>])[^>]*>", RegexOptions.IgnoreCase)
            If Not a.Success Then Return html
            Return html.Substring(0, a.Index) & AnchorMark & html.Substring(a.Index + a.Length)
        End Function

        ' The text of a PDF whose page contents are not compressed: the strings shown by Tj and ',
        ' a line break for T*, Td, TD and ' and at the end of each text block. "" when it has none.
        Private Shared Function PdfText(ByVal bytes As Byte()) As String
            Dim pdf As String = System.Text.Encoding.GetEncoding(28591).GetString(bytes)
            If Not pdf.StartsWith("%PDF") Then Return ""
            Dim sb As New System.Text.StringBuilder()
            For Each block As Match In Regex.Matches(pdf, "\bBT\b(.*?)\bET\b", RegexOptions.Singleline)
                For Each op As Match In Regex.Matches(block.Groups(1).Value, "\((?<s>(?:\\.|[^\\)])*)\)\s*(?<op>Tj|')|(?<op>T\*|Td\b|TD\b)")
                    If op.Groups("op").Value <> "Tj" Then sb.Append(vbCrLf)
                    If op.Groups("s").Success Then sb.Append(Regex.Replace(op.Groups("s").Value, "\\(.)", Function(m As Match) If(m.Groups(1).Value = "n", vbLf, m.Groups(1).Value)))
                Next
                sb.Append(vbCrLf)
            Next
            Return Regex.Replace(sb.ToString(), "(\r\n){3,}", vbCrLf & vbCrLf).Trim()
        End Function

        Private Shared Function HtmlToText(ByVal html As String) As String
            Dim s As String = Regex.Replace(html, "<(script|style|head)\b.*?</\1\s*>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            s = Regex.Replace(s, "<!--.*?-->", "", RegexOptions.Singleline)
            s = Regex.Replace(s, "\s+", " ")
            s = Regex.Replace(s, "<(br|/p|p|/div|h[1-6]|/h[1-6]|/tr|/table|hr)\b[^>]*>", vbCrLf, RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "<li\b[^>]*>", vbCrLf & "* ", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "<[^>]*>", "")
            s = System.Net.WebUtility.HtmlDecode(s)
            s = Regex.Replace(s, "[ \t]*\r\n[ \t]*", vbCrLf)
            s = Regex.Replace(s, "(\r\n){3,}", vbCrLf & vbCrLf)
            Return s.Trim()
        End Function

    End Class

End Namespace
