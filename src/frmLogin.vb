''' <summary>
''' A student picker that works in one of three modes, chosen by the IsCreating and IsDeleting flags
''' before the form loads: sign in, delete, or create. Load reads the flags once to fill the combo
''' box from the Users table, or to show the create layout. The button handlers then either set the
''' shared CurrentUser, delete the student's rows from Users, UserRecords and UserNotes, or insert a
''' new name. If no students exist, CreateButton's first click switches the form into create layout.
''' </summary>
Public Class frmLogin
    Inherits System.Windows.Forms.Form
   
''' <summary>
''' Only Load reads these flags, so they must be set before the form is shown.
''' </summary>
Public IsCreating As Boolean = False
Public IsDeleting As Boolean = False

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#End Region

 
Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    ' This title is set before the create branch, so if both flags are set, "Create Student"
    ' replaces it.
    If IsDeleting Then Me.Text = "Delete Student"

    If Not IsCreating Then
        Dim UserList As ArrayList
        UserList = GetDBData("SELECT UserName FROM Users ORDER BY UserName")
        ' With an empty table in delete mode, the button reads "OK", and clicking it closes the
        ' form without deleting anything.
        If UserList.Count = 0 Then
            Label1.Visible = False
            FlatComboBox1.Visible = False
            If Not IsDeleting Then
                HoverGradientButton1.Visible = False
                CreateButton.Visible = True
            Else
                HoverGradientButton1.Text = "OK"
            End If
            DisplayString.Visible = True
        Else
            If IsDeleting Then
                HoverGradientButton1.Text = "Delete"
                HoverGradientButton1.Image = PictureBox2.Image
            End If
            FlatComboBox1.Items.Clear()
            Dim KeyCount As Integer
            For KeyCount = 0 To UserList.Count - 1
                FlatComboBox1.Items.Add(UserList(KeyCount))
            Next
            ' Index 0 exists because this branch only runs when the list has at least one name, so
            ' the button always acts on a listed student.
            FlatComboBox1.SelectedIndex = 0
        End If
    Else
        Me.Text = "Create Student"
        FlatComboBox1.Visible = False
        HoverGradientButton1.Visible = False
        TextBox2.Visible = True
        CreateButton.Visible = True
        Label1.Text = "Student Name:"
    End If

End Sub

Private Sub HoverGradientButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HoverGradientButton1.Click

    If Not IsDeleting Then
        If CurrentUser = FlatComboBox1.Text Then
            FMsgBox(CurrentUser & " is already signed in.", MsgBoxStyle.OKOnly, Me.Text, 3, False)
        Else
            CurrentUser = FlatComboBox1.Text
            FMsgBox(CurrentUser & " has signed in successfully.", MsgBoxStyle.OKOnly, Me.Text, 3, False)
        End If
    Else
        ' The text check tells a real delete apart from the "OK" shown when no students exist.
        If HoverGradientButton1.Text = "Delete" Then
            If FMsgBox("This will delete the student and all of their scores forever.  Are you sure?", _
                     MsgBoxStyle.YesNo, "Delete Student", 1, False) <> MsgBoxResult.Yes Then Exit Sub
                ' Only a failed Users delete blocks the success message; failed record or note
                ' deletes are reported but do not.
                Dim blnDeleteUser As Boolean = True
                ' Doubling apostrophes keeps the SQL literal intact, for example O'Neil becomes
                ' 'O''Neil'.
                If Not ExecuteSQL("delete from Users WHERE UserName = '" & FlatComboBox1.Text.Replace("'", "''") & "'") Then
                    FMsgBox("An error occurred while deleting the student.", MsgBoxStyle.OKOnly, Me.Text, 2, False)
                    blnDeleteUser = False
                End If
                If Not ExecuteSQL("delete from UserRecords WHERE UserName = '" & FlatComboBox1.Text.Replace("'", "''") & "'") Then
                    FMsgBox("An error occurred while deleting the student's records.", MsgBoxStyle.OKOnly, Me.Text, 2, False)
                End If
                If Not ExecuteSQL("delete from UserNotes WHERE UserName = '" & FlatComboBox1.Text.Replace("'", "''") & "'") Then
                    FMsgBox("An error occurred while deleting the student's notes.", MsgBoxStyle.OKOnly, Me.Text, 2, False)
                End If
                If blnDeleteUser Then
                    FMsgBox(FlatComboBox1.Text & " has been deleted.", MsgBoxStyle.OKOnly, Me.Text, 3, False)
                    ' Deleting the signed-in student also signs them out.
                    If CurrentUser = FlatComboBox1.Text Then
                        CurrentUser = ""
                    End If
                    Me.Close()
                End If
        End If
    End If
    ' This closes the form after sign-in, after "OK", and after a failed Users delete; only a No
    ' answer skips it.
    Me.Close()

End Sub

Private Sub CreateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateButton.Click

    ' A visible DisplayString marks the no-students state, so this click only switches to the
    ' create layout and inserts nothing.
    If DisplayString.Visible Then
        Me.Text = "Create Student"
        Label1.Visible = True
        DisplayString.Visible = False
        Label1.Text = "Student Name:"
        TextBox2.Visible = True
        TextBox2.Focus()
    Else
        If TextBox2.Text.Trim = "" Then
            FMsgBox("Please enter a name.", MsgBoxStyle.OKOnly, Me.Text, 2, False)
            TextBox2.Focus()
            Exit Sub
        End If
        ' Apostrophes are rejected outright, so the name stored is the trimmed text exactly as
        ' typed.
        If TextBox2.Text.IndexOf("'") > -1 Then
            FMsgBox("This name contains invalid characters; please use only letters and/or numbers.", MsgBoxStyle.OKOnly, Me.Text, 3, False)
            TextBox2.SelectAll()
            Exit Sub
        End If
        ' Only the Users insert decides; the notes insert fails where a failed delete left the
        ' name's notes row, which the student then keeps.
        If ExecuteSQL("INSERT INTO Users (UserName) VALUES ('" & TextBox2.Text.Trim.Replace("'", "''") & "')") Then
            ExecuteSQL("INSERT INTO UserNotes (UserName) VALUES ('" & TextBox2.Text.Trim.Replace("'", "''") & "')")
            FMsgBox(TextBox2.Text.Trim & " has been created successfully!", MsgBoxStyle.OKOnly, Me.Text, 3, False)
            Me.Close()
        Else
            ' Any failed Users insert is reported as a duplicate name.
            FMsgBox("This student already exists, please enter another name.", MsgBoxStyle.OKOnly, Me.Text, 3, False)
            TextBox2.SelectAll()
        End If
    End If

End Sub

Private Sub HelpMeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpMeButton.Click
    ' Opens the student management section of the help page.
    LaunchHelp("Student_Data.htm#Student_Management")
End Sub

End Class
