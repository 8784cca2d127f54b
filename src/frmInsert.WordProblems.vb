' Drives this control's tab switching and its chemistry word-problem builder. The builder has up
' to five rows, each made of a phrase dropdown (Choice1 to Choice5), a RichTextBox value and a
' unit dropdown (Choice1x to Choice5x). Control cascades through selection events: opening the
' word tab resets the subject list, and choosing a subject fills Choice1 and selects its first
' item. That runs Choice1's handler, which fills and enables the later rows, and selecting in rows
' two and three then fills their unit lists. Every RichTextBox edit is rebuilt so digits after a
' letter are lowered, and the shared FormattingText flag stops that rebuild from re-entering
' itself.
Partial Public Class frmInsert
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' True only while RichTextBox_TextChanged is rebuilding a box, because the rebuild itself
    ''' raises TextChanged again.
    ''' </summary>
    Private FormattingText As Boolean

    Private Sub PeriodicTab_Click(sender As Object, e As EventArgs) Handles PeriodicTab.Click
        ' Both overlay panels are hidden so neither stays drawn over the periodic view.
        ChangePanel(PeriodicTab)
        ChemSymbolsPanel.Visible = False
        ChemWordPanel.Visible = False
    End Sub

    Private Sub SymbolsTab_Click(sender As Object, e As EventArgs) Handles SymbolsTab.Click
        ChangePanel(SymbolsTab)
        ' The panel is placed 1 pixel in and 36 down and shrunk by 2 in width and 58 in height; on
        ' a 400 by 300 control it becomes 398 by 242, leaving a 36-pixel strip at the top.
        Dim Loc = New System.Drawing.Point With {.X = 1, .Y = 36}
        ChemSymbolsPanel.Location = Loc
        ChemSymbolsPanel.Width = Me.Width - 2
        ChemSymbolsPanel.Height = Me.Height - 58
        ChemSymbolsPanel.Visible = True
        ' BringToFront keeps the panel above sibling controls occupying the same area.
        ChemSymbolsPanel.BringToFront()
        ChemWordPanel.Visible = False
    End Sub

    Private Sub WordTab_Click(sender As Object, e As EventArgs) Handles WordTab.Click
        ChangePanel(WordTab)
        ' Same placement and size as the symbols panel, so the two overlays occupy identical space
        ' and only one is visible at a time.
        Dim Loc = New System.Drawing.Point With {.X = 1, .Y = 36}
        ChemWordPanel.Location = Loc
        ChemWordPanel.Width = Me.Width - 2
        ChemWordPanel.Height = Me.Height - 58
        ChemSymbolsPanel.Visible = False
        ChemWordPanel.Visible = True
        ChemWordPanel.BringToFront()
        ' Resetting on every visit discards earlier choices and restores the Gas Law defaults.
        ResetWordProblemsChem()
    End Sub

    ''' <summary>
    ''' Shared by all five value boxes; it rewrites the whole text so each digit that directly
    ''' follows a letter, and any digits run on after it, gets a -5 character offset.
    ''' </summary>
    Private Sub RichTextBox_TextChanged(sender As Object, e As EventArgs) Handles RichTextBox1.TextChanged, RichTextBox2.TextChanged, RichTextBox3.TextChanged, RichTextBox4.TextChanged, RichTextBox5.TextChanged
        ' Clear and SelectedText below raise TextChanged again; without this guard the handler
        ' would recurse on its own edits.
        If FormattingText Then Exit Sub
        ' sender is used late-bound, so any box wired here must expose Text, SelectionStart,
        ' SelectionCharOffset and SelectedText.
        Dim Str As String = sender.Text
        ' The rebuild leaves the caret at the end, so the original caret position is kept to
        ' restore afterwards.
        Dim StartLoc As Integer = sender.SelectionStart
        FormattingText = True
        sender.Clear()
        For i As Integer = 0 To Str.Length - 1
            If Char.IsNumber(Str(i)) Then
                ' Once a digit has been lowered the offset stays -5, so later digits in the same
                ' run skip this test. In "2H2+O2=2H2O", the 2 after each H or O is lowered, while
                ' the leading 2 and the 2 after "=" stay at 0.
                If sender.SelectionCharOffset = 0 Then
                    If i > 0 Then
                        If Char.IsLetter(Str(i - 1)) Then
                            ' A letter followed by a digit marks the start of a lowered run, as in
                            ' the 4 of "KMnO4".
                            sender.SelectionCharOffset = -5
                        Else
                            ' A digit after a non-letter stays level; in "3.95" the 9 follows "."
                            ' and the 5 follows a level digit, so nothing is lowered.
                            sender.SelectionCharOffset = 0
                        End If
                    Else
                        sender.SelectionCharOffset = 0
                    End If
                End If
            Else
                ' Any non-digit ends a lowered run, so "O" in "H2O" is back at normal height.
                sender.SelectionCharOffset = 0
            End If
            ' Assigning SelectedText inserts the character at the caret using the offset currently
            ' set.
            sender.SelectedText = Str(i)
        Next
        sender.SelectionStart = StartLoc
        FormattingText = False
    End Sub

    ''' <summary>
    ''' Rebuilds the subject list in a fixed order, which makes index 0 Gas Law.
    ''' </summary>
    Private Sub ResetWordProblemsChem()
        ChoiceSubject.Items.Clear()
        ChoiceSubject.Items.Add("Gas Law")
        ChoiceSubject.Items.Add("Heat Curve")
        ChoiceSubject.Items.Add("Solutions")
        ChoiceSubject.Items.Add("Stoichiometry")
        ' Selecting index 0 after refilling runs ChoiceSubject_SelectedIndexChanged, so the word
        ' panel always starts on the Gas Law template.
        ChoiceSubject.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Loads the first-row phrases for the chosen subject; only Gas Law also fills rows two to five
    ''' here, and Choice1's handler does the rest.
    ''' </summary>
    Private Sub ChoiceSubject_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ChoiceSubject.SelectedIndexChanged
        Choice1.Items.Clear()
        If ChoiceSubject.Text = "Stoichiometry" Then
            Choice1.Items.Add("Using the formula")
        ElseIf ChoiceSubject.Text = "Solutions" Then
            Choice1.Items.Add("Find the concentration of")
            Choice1.Items.Add("Find the mass of")
            Choice1.Items.Add("How many moles of")
        ElseIf ChoiceSubject.Text = "Heat Curve" Then
            Choice1.Items.Add("How much heat is needed to warm")
            Choice1.Items.Add("What mass of live steam at")
            Choice1.Items.Add("What is the specific heat of a substance if")
        ElseIf ChoiceSubject.Text = "Gas Law" Then
            ' Rows two to five are emptied and disabled first; Choice1's handler re-enables any
            ' row that has items after they are added below.
            ClearOutWordInfo(Choice2, RichTextBox2, Choice2x)
            ClearOutWordInfo(Choice3, RichTextBox3, Choice3x)
            ClearOutWordInfo(Choice4, RichTextBox4, Choice4x)
            ClearOutWordInfo(Choice5, RichTextBox5, Choice5x)
            Choice1x.Items.Clear()
            Choice1.Items.Add("P1=")
            Choice1.Items.Add("P2=")
            Choice1.Items.Add("V1=")
            Choice1.Items.Add("V2=")
            Choice1.Items.Add("T1=")
            Choice1.Items.Add("T2=")
            ' Each later row lists the same six variables rotated by one place, so the default
            ' first items of rows one to five are P1, P2, V1, V2 and T1, all different.
            Choice2.Items.Add("P2=")
            Choice2.Items.Add("V1=")
            Choice2.Items.Add("V2=")
            Choice2.Items.Add("T1=")
            Choice2.Items.Add("T2=")
            Choice2.Items.Add("P1=")
            Choice3.Items.Add("V1=")
            Choice3.Items.Add("V2=")
            Choice3.Items.Add("T1=")
            Choice3.Items.Add("T2=")
            Choice3.Items.Add("P1=")
            Choice3.Items.Add("P2=")
            Choice4.Items.Add("V2=")
            Choice4.Items.Add("T1=")
            Choice4.Items.Add("T2=")
            Choice4.Items.Add("P1=")
            Choice4.Items.Add("P2=")
            Choice4.Items.Add("V1=")
            Choice5.Items.Add("T1=")
            Choice5.Items.Add("T2=")
            Choice5.Items.Add("P1=")
            Choice5.Items.Add("P2=")
            Choice5.Items.Add("V1=")
            Choice5.Items.Add("V2=")
            ' Each assignment raises TextChanged, so these values pass through the digit-lowering
            ' rebuild.
            RichTextBox1.Text = "3.95"
            RichTextBox2.Text = "5.95"
            RichTextBox3.Text = "2.71"
            RichTextBox4.Text = "4.95"
            RichTextBox5.Text = "0"
        End If
        ' Selecting the first phrase hands control to Choice1_SelectedIndexChanged, which fills,
        ' defaults and enables the remaining rows for every subject.
        Choice1.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Returns one row to empty and disabled; clearing Rich1 also passes an empty string through
    ''' the TextChanged rebuild.
    ''' </summary>
    Private Sub ClearOutWordInfo(Drop1 As FlatComboBox.FlatComboBox, Rich1 As System.Windows.Forms.RichTextBox, Drop2 As FlatComboBox.FlatComboBox)
        Drop1.Items.Clear()
        Drop1.Enabled = False
        Rich1.Clear()
        Rich1.Enabled = False
        Drop2.Items.Clear()
        Drop2.Enabled = False
    End Sub

    Private Sub Choice1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Choice1.SelectedIndexChanged
        ' Outside Gas Law, every phrase change wipes rows two to five and the first unit list so
        ' the new template starts empty. Gas Law rows keep the items the subject handler gave
        ' them.
        If ChoiceSubject.Text <> "Gas Law" Then
            ClearOutWordInfo(Choice2, RichTextBox2, Choice2x)
            ClearOutWordInfo(Choice3, RichTextBox3, Choice3x)
            ClearOutWordInfo(Choice4, RichTextBox4, Choice4x)
            ClearOutWordInfo(Choice5, RichTextBox5, Choice5x)
            Choice1x.Items.Clear()
            Choice1x.Enabled = False
        End If
        ' Gas Law first-row units depend on the variable letter: pressure, volume or temperature
        ' units.
        If Choice1.Text = "P1=" Or Choice1.Text = "P2=" Then
            Choice1x.Items.Clear()
            Choice1x.Items.Add("atm")
            Choice1x.Items.Add("mmHg")
        ElseIf Choice1.Text = "V1=" Or Choice1.Text = "V2=" Then
            Choice1x.Items.Clear()
            Choice1x.Items.Add("L")
            Choice1x.Items.Add("mL")
            Choice1x.Items.Add("cm^3")
        ElseIf Choice1.Text = "T1=" Or Choice1.Text = "T2=" Then
            Choice1x.Items.Clear()
            Choice1x.Items.Add("ºC")
            Choice1x.Items.Add("ºF")
        ElseIf Choice1.Text = "Using the formula" Then
            RichTextBox1.Text = "2H2+O2=2H2O"
            Choice2.Items.Add("find the mass of")
            Choice2.Items.Add("find the volume of")
            RichTextBox2.Text = "O2"
            Choice3.Items.Add("given the mass of")
            Choice3.Items.Add("given the volume of")
            RichTextBox3.Text = "H2O"
            Choice4.Items.Add("is")
            RichTextBox4.Text = "23"
            Choice4x.Items.Add("g")
            Choice4x.Items.Add("kg")
        ElseIf Choice1.Text = "What is the specific heat of a substance if" Then
            RichTextBox1.Text = "90"
            Choice1x.Items.Add("cal")
            Choice2.Items.Add("increases the temperature of")
            RichTextBox2.Text = "54"
            Choice2x.Items.Add("g")
            Choice2x.Items.Add("kg")
            Choice3.Items.Add("from")
            RichTextBox3.Text = "15"
            Choice3x.Items.Add("ºC")
            Choice3x.Items.Add("ºF")
            Choice4.Items.Add("to")
            RichTextBox4.Text = "35"
            Choice4x.Items.Add("ºC")
            Choice4x.Items.Add("ºF")
        ElseIf Choice1.Text = "How much heat is needed to warm" Then
            RichTextBox1.Text = "25"
            Choice1x.Items.Add("g")
            Choice1x.Items.Add("kg")
            Choice2.Items.Add("of water from")
            RichTextBox2.Text = "10"
            Choice2x.Items.Add("ºC")
            Choice2x.Items.Add("ºF")
            Choice3.Items.Add("to")
            RichTextBox3.Text = "20"
            Choice3x.Items.Add("ºC")
            Choice3x.Items.Add("ºF")
        ElseIf Choice1.Text = "What is the temperature of" Then
            RichTextBox1.Text = "40"
            Choice1x.Items.Add("g")
            Choice1x.Items.Add("kg")
            Choice2.Items.Add("of water at")
            RichTextBox2.Text = "45"
            Choice2x.Items.Add("ºC")
            Choice2x.Items.Add("ºF")
            Choice3.Items.Add("added to")
            RichTextBox3.Text = "60"
            Choice3x.Items.Add("g")
            Choice3x.Items.Add("kg")
            Choice4.Items.Add("of water at")
            RichTextBox4.Text = "95"
            Choice4x.Items.Add("ºC")
            Choice4x.Items.Add("ºF")
        ElseIf Choice1.Text = "What mass of live steam at" Then
            RichTextBox1.Text = "100"
            Choice1x.Items.Add("ºC")
            Choice1x.Items.Add("ºF")
            Choice2.Items.Add("is needed to heat")
            RichTextBox2.Text = "27.5"
            Choice2x.Items.Add("g")
            Choice2x.Items.Add("kg")
            Choice3.Items.Add("of water from")
            RichTextBox3.Text = "20"
            Choice3x.Items.Add("ºC")
            Choice3x.Items.Add("ºF")
            Choice4.Items.Add("to")
            RichTextBox4.Text = "100"
            Choice4x.Items.Add("ºC")
            Choice4x.Items.Add("ºF")
        ElseIf Choice1.Text = "Find the mass of" Then
            RichTextBox1.Text = "KMnO4"
            Choice2.Items.Add("that is in")
            RichTextBox2.Text = "5"
            Choice2x.Items.Add("L")
            Choice2x.Items.Add("mL")
            Choice3.Items.Add("of a")
            RichTextBox3.Text = "3.2"
            Choice3x.Items.Add("M")
            Choice4.Items.Add("solution")
        ElseIf Choice1.Text = "Find the concentration of" Then
            RichTextBox1.Text = "12"
            Choice1x.Items.Add("g")
            Choice1x.Items.Add("kg")
            Choice2.Items.Add("of")
            RichTextBox2.Text = "KCl"
            Choice3.Items.Add("in")
            RichTextBox3.Text = "26"
            Choice3x.Items.Add("L")
            Choice3x.Items.Add("mL")
            Choice4.Items.Add("of solution")
        ElseIf Choice1.Text = "How many moles of" Then
            RichTextBox1.Text = "KMnO4"
            Choice2.Items.Add("are in")
            RichTextBox2.Text = "8"
            Choice2x.Items.Add("L")
            Choice2x.Items.Add("mL")
            Choice3.Items.Add("of a")
            RichTextBox3.Text = "4.43"
            Choice3x.Items.Add("M")
            Choice4.Items.Add("solution")
        End If
        ' RichTextBox2 is enabled whenever row two has phrases, but boxes three to five only when
        ' a default value was set. For "Find the mass of", row four has the phrase "solution" and
        ' no value, so its box stays disabled.
        If Choice2.Items.Count > 0 Then
            ' Setting the index runs Choice2_SelectedIndexChanged, which for Gas Law fills
            ' Choice2x before the unit checks further down enable it.
            Choice2.SelectedIndex = 0
            Choice2.Enabled = True
            Me.RichTextBox2.Enabled = True
        End If
        If Choice3.Items.Count > 0 Then
            ' For Stoichiometry this runs Choice3_SelectedIndexChanged, which replaces the
            ' row-four units added above with ones matching "given the mass of".
            Choice3.SelectedIndex = 0
            Choice3.Enabled = True
            If RichTextBox3.Text <> "" Then
                Me.RichTextBox3.Enabled = True
            End If
        End If
        If Choice4.Items.Count > 0 Then
            Choice4.SelectedIndex = 0
            Choice4.Enabled = True
            If RichTextBox4.Text <> "" Then
                Me.RichTextBox4.Enabled = True
            End If
        End If
        If Choice5.Items.Count > 0 Then
            Choice5.SelectedIndex = 0
            Choice5.Enabled = True
            If RichTextBox5.Text <> "" Then
                Me.RichTextBox5.Enabled = True
            End If
        End If
        ' Unit lists are defaulted and enabled only if some branch or row handler gave them items,
        ' so unused unit dropdowns stay disabled.
        If Choice1x.Items.Count > 0 Then
            Choice1x.SelectedIndex = 0
            Choice1x.Enabled = True
        End If
        If Choice2x.Items.Count > 0 Then
            Choice2x.SelectedIndex = 0
            Choice2x.Enabled = True
        End If
        If Choice3x.Items.Count > 0 Then
            Choice3x.SelectedIndex = 0
            Choice3x.Enabled = True
        End If
        If Choice4x.Items.Count > 0 Then
            Choice4x.SelectedIndex = 0
            Choice4x.Enabled = True
        End If
        If Choice5x.Items.Count > 0 Then
            Choice5x.SelectedIndex = 0
            Choice5x.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Only Gas Law rows pick units from their phrase; for other subjects the units set by
    ''' Choice1's handler are left alone.
    ''' </summary>
    Private Sub Choice2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Choice2.SelectedIndexChanged
        If ChoiceSubject.Text = "Gas Law" Then
            If Choice2.Text = "P1=" Or Choice2.Text = "P2=" Then
                Choice2x.Items.Clear()
                Choice2x.Items.Add("atm")
                Choice2x.Items.Add("mmHg")
            ElseIf Choice2.Text = "V1=" Or Choice2.Text = "V2=" Then
                Choice2x.Items.Clear()
                Choice2x.Items.Add("L")
                Choice2x.Items.Add("mL")
                Choice2x.Items.Add("cm^3")
            ElseIf Choice2.Text = "T1=" Or Choice2.Text = "T2=" Then
                Choice2x.Items.Clear()
                Choice2x.Items.Add("ºC")
                Choice2x.Items.Add("ºF")
            End If
            ' Every Gas Law phrase matches one branch above, so the list is non-empty when its
            ' first unit is selected.
            Choice2x.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Besides the Gas Law unit mapping, this links rows for Stoichiometry: the given quantity
    ''' chosen in row three sets the units of row four.
    ''' </summary>
    Private Sub Choice3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Choice3.SelectedIndexChanged
        If ChoiceSubject.Text = "Gas Law" Then
            If Choice3.Text = "P1=" Or Choice3.Text = "P2=" Then
                Choice3x.Items.Clear()
                Choice3x.Items.Add("atm")
                Choice3x.Items.Add("mmHg")
            ElseIf Choice3.Text = "V1=" Or Choice3.Text = "V2=" Then
                Choice3x.Items.Clear()
                Choice3x.Items.Add("L")
                Choice3x.Items.Add("mL")
                Choice3x.Items.Add("cm^3")
            ElseIf Choice3.Text = "T1=" Or Choice3.Text = "T2=" Then
                Choice3x.Items.Clear()
                Choice3x.Items.Add("ºC")
                Choice3x.Items.Add("ºF")
            End If
            Choice3x.SelectedIndex = 0
        ElseIf ChoiceSubject.Text = "Stoichiometry" Then
            If Choice3.Text = "given the mass of" Then
                ' Choosing a mass gives g or kg for the amount in row four.
                Choice4x.Items.Clear()
                Choice4x.Items.Add("g")
                Choice4x.Items.Add("kg")
            ElseIf Choice3.Text = "given the volume of" Then
                ' Choosing a volume switches row four to L, mL or cm^3.
                Choice4x.Items.Clear()
                Choice4x.Items.Add("L")
                Choice4x.Items.Add("mL")
                Choice4x.Items.Add("cm^3")
            End If
            ' Resets the row-four unit to the first entry whenever the row-three phrase changes.
            Choice4x.SelectedIndex = 0
        End If
    End Sub

End Class
