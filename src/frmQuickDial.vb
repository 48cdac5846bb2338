''' <summary>
''' Keeps a list of quick-dial entries (a dial number, a phone number and a name) in lvNumbers and
''' mirrors it to number.txt in a folder under My Documents, one entry per line with the three
''' fields joined by "[". Load reads the file into the list, sorts it on the first column and fills
''' cobNumber with the next five numbers after the last row. Add, save and delete each change the
''' list, rewrite the whole file from it, then sort again and refill the combo. Every file access is
''' bracketed by setting the shared frmMain.FileOpened flag true and then false. The area code is
''' kept in My.Settings, copied to frmMain.AreaCode, and saved to disk only after a close button has
''' accepted it.
''' </summary>
Public Class frmQuickDial
    ''' <summary>
    ''' Column whose header text currently carries the "&gt; " or "&lt; " sort marker; Nothing until
    ''' the first column click.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader
    ''' <summary>
    ''' Set true only by the close buttons once a three-character area code is accepted; FormClosing
    ''' then copies the setting and saves.
    ''' </summary>
    Dim RegSaved As Boolean = False

    Public Sub New()
        InitializeComponent()
        ' Wired here rather than with Handles; it records the grab offset that MouseMove uses to
        ' drag the form.
        AddHandler Me.MouseDown, AddressOf frmQuickDial_MouseDown
    End Sub

    Private Sub SortList()
        ' Always sorts on column 0 ascending, whatever column was last clicked, and leaves the
        ' header marker from lvNumbers_ColumnClick unchanged.
        Dim SortOrder As SortOrder = SortOrder.Ascending
        lvNumbers.ListViewItemSorter = New ListViewComparer(0, SortOrder)
        lvNumbers.Sort()
    End Sub
    ''' <summary>
    ''' Reads the last row after SortList has run and suggests five numbers after it. For example, a
    ''' last row of 7 gives combo text " 8" and items " 8", " 9", " 10", " 11", " 12".
    ''' </summary>
    Private Sub AddNumbers()
        'clear the combobox, then add combobox
        cobNumber.Items.Clear()
        ' With an empty list, the combo is left empty and no number is suggested.
        If lvNumbers.Items.Count = 0 Then Exit Sub

        'get last item
        Dim lastNumber As String = lvNumbers.Items(lvNumbers.Items.Count - 1).SubItems(0).Text

        'add 1 to it
        Dim num As Integer = Val(lastNumber) + 1
        ' Str adds a leading space before a positive number, so the text is " 8"; the add and save
        ' handlers Trim it before checking it.
        cobNumber.Text = Str(num)
        'add 4 more
        cobNumber.Items.Add(Str(num))
        Dim n As Integer = 0
        Do
            num = num + 1
            cobNumber.Items.Add(Str(num))
            n = n + 1
        Loop While n <= 3


    End Sub

    ''' <summary>
    ''' Fills lvNumbers from the file. The first field, with every "*" removed, becomes the row text
    ''' and the next two fields become sub-items; each line needs three fields, and any fields after
    ''' the third are ignored.
    ''' </summary>
    Private Sub opennumbers()

        'open file, read in numbers and put in listview
        Dim loc As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\magicJackBlocker\number.txt"
        Dim inarray As Array
        Dim textline As String = ""
        ' The flag shared with frmMain stays true from just before the open until the file is
        ' closed.
        frmMain.FileOpened = True
        ' Uses the fixed file number 1, whereas the writers take a number from FreeFile.
        FileOpen(1, loc, OpenMode.Input)
        Do Until EOF(1) = True
            textline = LineInput(1)
            ' Blank lines are skipped and add no row.
            If textline = "" Then
            Else
                inarray = Split(textline, "[")
                Dim row As New ListViewItem

                row.Text = Replace(inarray(0), "*", "")

                row.SubItems.Add(inarray(1))
                row.SubItems.Add(inarray(2))


                lvNumbers.Items.Add(row)
            End If
        Loop

        FileClose(1)
        frmMain.FileOpened = False

    End Sub
    ''' <summary>
    ''' On Error Resume Next lets every step run past an error. When a close button set RegSaved,
    ''' the area code is copied to frmMain, settings are written to disk and the form is disposed.
    ''' Any close with reason UserClosing is then cancelled.
    ''' </summary>
    Private Sub frmQuickDial_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        If RegSaved = True Then
            frmMain.AreaCode = My.Settings.AreaCode
            My.Settings.Save()
            Dispose()

        End If
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
        End If

    End Sub
    Private Sub frmQuickDial_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The area code shows in the text box even if copying it to frmMain fails, because that
        ' copy is wrapped in an empty Try.
        txtAreaCode.Text = My.Settings.AreaCode
        Try
            frmMain.AreaCode = My.Settings.AreaCode
        Catch ex As Exception

        End Try

        'does directory exist? if not create it
        Dim directoryExists As Boolean = My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\magicJackBlocker")
        ' The folder is created on first run so that the later file writes have a place to go.
        If directoryExists = False Then
            My.Computer.FileSystem.CreateDirectory(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\magicJackBlocker")
        End If

        Dim loc As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\magicJackBlocker\number.txt"

        'does file exist? if so, open it
        Dim fileExists As Boolean = My.Computer.FileSystem.FileExists(loc)
        ' With no file, the list and combo stay empty. Otherwise the order matters: AddNumbers
        ' reads the last row, so the list must be loaded and sorted first.
        If fileExists = False Then
        Else
            opennumbers()
            SortList()
            AddNumbers()
        End If

    End Sub

    ''' <summary>
    ''' Updates an entry and needs a selected row. It validates the inputs the same way butAdd does,
    ''' but a number already in use offers replacement instead of refusal.
    ''' </summary>
    Private Sub butSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSave.Click

        Dim loc As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\magicJackBlocker\number.txt"
        Dim tmpnumber As String
        Dim x As Integer
        Dim y As Integer
        ' FreeFile only returns a number, so the early exits below leave no file open.
        x = FreeFile()
        If lvNumbers.SelectedItems.Count = 0 Then Exit Sub


        Dim answer As MsgBoxResult
        If cobNumber.Text = "" Then
            MsgBox("Quick Dial Number has not been entered.", vbInformation, "Quick Dial Number has not been entered.")
            Exit Sub
        End If
        If txtName.Text = "" Then
            MsgBox("A name has not been entered.", vbInformation, "Name has not been entered.")
            Exit Sub
        End If

        ' The colour set by txtPhoneNumber_KeyUp decides validity. Red is rejected; white is
        ' checked again by stripping mask characters, so "(123) 456-7890" becomes "1234567890", 10
        ' characters. Any other colour passes without a check.
        Select Case txtPhoneNumber.BackColor

            Case Is = Color.Red
                MsgBox("A complete phone number has not been entered.", vbInformation, "Invalid phone number.")
                Exit Sub

            Case Is = Color.White
                tmpnumber = Trim(Replace(txtPhoneNumber.Text, "_", ""))
                tmpnumber = Trim(Replace(tmpnumber, " ", ""))
                tmpnumber = Trim(Replace(tmpnumber, "(", ""))
                tmpnumber = Trim(Replace(tmpnumber, ")", ""))
                tmpnumber = Trim(Replace(tmpnumber, "-", ""))
                If Not Len(tmpnumber) = 10 Then
                    MsgBox("A complete phone number has not been entered.", vbInformation, "Invalid phone number.")
                    Exit Sub
                End If

        End Select

        ' Removes every "*" and outer spaces, so "*5" and " 5" both become "5" before the numeric
        ' test.
        Dim digit As String = Trim(Replace(cobNumber.Text, "*", ""))
        If Not IsNumeric(digit) Then
            MsgBox("You have not entered a vaild Quick Dial Number.", vbInformation, "Invalid Quick Dial Number.")
            Exit Sub
        End If


        Dim list As New List(Of String)
        ' answer is set only when a row matches. If none matches, it keeps its default and the Else
        ' branch below runs.
        For y = 0 To lvNumbers.Items.Count - 1
            ' Collects every first-column text for the numeric sort in the Else branch below.
            list.Add(lvNumbers.Items(y).SubItems(0).Text)
            If lvNumbers.Items(y).SubItems(0).Text = digit Then
                answer = MsgBox("The Quick Dial digit number " & digit & " has already been used. Would you like to updated it?", vbYesNo, "Save Number")
            End If
        Next
        ' Yes removes the selected row, which need not be the row that matched the number, and the
        ' new row below takes its place.
        If answer = vbYes Then
            lvNumbers.Items.Remove(lvNumbers.SelectedItems(0))
        Else
            ' The list holds at least the selected row, so it is never empty here. Val orders the
            ' entries numerically; for entries 3, 12 and 7 the last is "12", "12" + 1 evaluates to
            ' 13, and the combo becomes "13".
            list.Sort(Function(a, b) Val(a).CompareTo(Val(b)))
            Dim num As Object = Val(list(list.Count - 1) + 1)
            cobNumber.Text = num
        End If


        Dim row As New ListViewItem(digit)


        ' The row text comes from the combo, not from digit: the next free number in the Else
        ' branch, or the untrimmed combo text, "*" included, after Yes.
        row.Text = cobNumber.Text
        ' Only spaces are removed, so mask punctuation such as brackets and dashes is stored in
        ' the file.
        row.SubItems.Add(Replace(txtPhoneNumber.Text, " ", ""))
        row.SubItems.Add(txtName.Text)
        lvNumbers.Items.Add(row)


        frmMain.FileOpened = True
        ' Output mode truncates the file, which is then rewritten in full from the list in display
        ' order; opennumbers splits each "number[phone[name" line back on "[".
        FileOpen(x, loc, OpenMode.Output)

        For y = 0 To lvNumbers.Items.Count - 1
            PrintLine(x, lvNumbers.Items(y).SubItems(0).Text & "[" & _
                      lvNumbers.Items(y).SubItems(1).Text & "[" & _
                      lvNumbers.Items(y).SubItems(2).Text)

        Next

        FileClose(x)
        frmMain.FileOpened = False

        ' Sorts before refilling the combo so that AddNumbers reads the highest row, then clears
        ' the inputs for the next entry.
        SortList()
        AddNumbers()

        cobNumber.Text = ""
        txtPhoneNumber.Text = ""
        txtName.Text = ""

    End Sub

    ''' <summary>
    ''' Removes the selected row without asking and rewrites the whole file from the remaining rows.
    ''' </summary>
    Private Sub butDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDelete.Click
        Dim loc As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\magicJackBlocker\number.txt"

        Dim x As Integer
        Dim y As Integer
        x = FreeFile()
        If lvNumbers.SelectedItems.Count = 0 Then Exit Sub

        lvNumbers.Items.Remove(lvNumbers.SelectedItems(0))

        frmMain.FileOpened = True
        FileOpen(x, loc, OpenMode.Output)
        For y = 0 To lvNumbers.Items.Count - 1
            PrintLine(x, lvNumbers.Items(y).SubItems(0).Text & "[" & _
                      lvNumbers.Items(y).SubItems(1).Text & "[" & _
                      lvNumbers.Items(y).SubItems(2).Text)

        Next

        FileClose(x)
        frmMain.FileOpened = False

        SortList()
        AddNumbers()

        cobNumber.Text = ""
        txtPhoneNumber.Text = ""
        txtName.Text = ""

    End Sub

    ''' <summary>
    ''' Adds a new entry. It refuses a number already in the list, and the stored row text is the
    ''' trimmed number with every "*" removed.
    ''' </summary>
    Private Sub butAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAdd.Click


        Dim loc As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\magicJackBlocker\number.txt"
        Dim x As Integer = FreeFile()

        Dim y As Integer

        If cobNumber.Text = "" Then
            MsgBox("Quick Dial Number has not been entered.", vbInformation, "Quick Dial Number has not been entered.")
            Exit Sub
        End If
        If txtName.Text = "" Then
            MsgBox("A name has not been entered.", vbInformation, "Name has not been entered.")
            Exit Sub
        End If

        Select Case txtPhoneNumber.BackColor
            Case Is = Color.Red
                MsgBox("A complete phone number has not been entered.", vbInformation, "Invalid phone number.")
                Exit Sub
            Case Is = Color.White
                Dim tmpnumber As String
                tmpnumber = Trim(Replace(txtPhoneNumber.Text, "_", ""))
                tmpnumber = Trim(Replace(tmpnumber, " ", ""))
                tmpnumber = Trim(Replace(tmpnumber, "(", ""))
                tmpnumber = Trim(Replace(tmpnumber, ")", ""))
                tmpnumber = Trim(Replace(tmpnumber, "-", ""))
                If Not Len(tmpnumber) = 10 Then
                    MsgBox("A complete phone number has not been entered.", vbInformation, "Invalid phone number.")
                    Exit Sub
                End If
        End Select

        Dim qdnum As String = Trim(Replace(cobNumber.Text, "*", ""))
        If Not IsNumeric(qdnum) Then
            MsgBox("You have not entered a vaild Quick Dial Number.", vbInformation, "Invalid Quick Dial Number.")
            Exit Sub
        End If


        ' The duplicate test is an exact text match on the cleaned number against each row's first
        ' column.
        For y = 0 To lvNumbers.Items.Count - 1
            If lvNumbers.Items(y).SubItems(0).Text = qdnum Then
                MsgBox("The digit " & qdnum & " has already been used please select a new one.", vbInformation, "Invalid digit.")
                Exit Sub
            End If
        Next

        ' Only spaces are taken out of the phone text before it is stored, the same as in butSave.
        Dim row As New ListViewItem(qdnum)
        row.SubItems.Add(Replace(txtPhoneNumber.Text, " ", ""))
        row.SubItems.Add(txtName.Text)

        lvNumbers.Items.Add(row)

        frmMain.FileOpened = True
        FileOpen(x, loc, OpenMode.Output)

        For y = 0 To lvNumbers.Items.Count - 1
            PrintLine(x, lvNumbers.Items(y).SubItems(0).Text & "[" & _
                      lvNumbers.Items(y).SubItems(1).Text & "[" & _
                      lvNumbers.Items(y).SubItems(2).Text)

        Next

        FileClose(x)
        frmMain.FileOpened = False

        SortList()
        AddNumbers()

        cobNumber.Text = ""
        txtPhoneNumber.Text = ""
        txtName.Text = ""

    End Sub

    Private Sub picHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picHelp.Click
        frmHelp.Show()
    End Sub

    Private Sub butClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClose.Click

        ' The area code is accepted when three characters remain after removing mask underscores
        ' and spaces.
        Dim tmpnumber As String = Trim(Replace(txtAreaCode.Text, "_", ""))
        tmpnumber = Trim(Replace(tmpnumber, " ", ""))
        If Len(tmpnumber) = 3 Then
            My.Settings.AreaCode = txtAreaCode.Text
            frmMain.AreaCode = My.Settings.AreaCode
            ' Set before Close so that FormClosing saves the settings and disposes the form.
            RegSaved = True
            Me.Close()
        Else
            Dim msg As MsgBoxResult = MsgBox("Quick Dial Area Code have not been entered. Please enter your area code now.", , "Enter Your Area Code.")
            Do Until msg = MsgBoxResult.Ok
                txtAreaCode.BackColor = Color.Red
            Loop
        End If

    End Sub

    ''' <summary>
    ''' Marks the sorted column with "&gt; " for ascending or "&lt; " for descending. Clicking Name
    ''' gives "&gt; Name"; clicking it again gives "&lt; Name"; a third click gives "&gt; Name".
    ''' </summary>
    Private Sub lvNumbers_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvNumbers.ColumnClick
        Console.WriteLine("Column Click")
        Dim column As ColumnHeader = lvNumbers.Columns.Item(e.Column)
        Dim order As SortOrder
        If m_SortingColumn Is Nothing Then
            order = SortOrder.Ascending
        Else
            ' See if this is the same column.
            If column.Equals(m_SortingColumn) Then
                ' Same column. Reverse the current sort direction.
                If m_SortingColumn.Text.StartsWith("> ") Then
                    ' The current header marker decides the direction: "> " means the column was
                    ' ascending, so it flips to descending.
                    order = SortOrder.Descending
                Else
                    order = SortOrder.Ascending
                End If
            Else
                ' New column. Sort ascending.
                order = SortOrder.Ascending
            End If

            ' Remove the old sort indicator.
            m_SortingColumn.Text = _
                m_SortingColumn.Text.Substring(2)
        End If

        ' Display the new sort order.
        m_SortingColumn = column
        ' The marker is added only after the old header's two-character prefix has been removed,
        ' so each header carries at most one marker.
        If order = SortOrder.Ascending Then
            m_SortingColumn.Text = "> " + m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " + m_SortingColumn.Text
        End If

        ' Create a comparer.
        lvNumbers.ListViewItemSorter = New ListViewComparer(e.Column, order)

        ' Sort.
        lvNumbers.Sort()
    End Sub

    ''' <summary>
    ''' Copies the selected entry into the inputs for editing or deleting.
    ''' </summary>
    Private Sub lvNumbers_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvNumbers.SelectedIndexChanged
        'populates the combobox and textboxes when selecting listview

        If lvNumbers.SelectedItems.Count = 0 Then Exit Sub

        cobNumber.Text = lvNumbers.SelectedItems(0).SubItems(0).Text
        txtPhoneNumber.Text = lvNumbers.SelectedItems(0).SubItems(1).Text
        txtName.Text = lvNumbers.SelectedItems(0).SubItems(2).Text
        ' These run after the text assignments because those assignments raise the TextChanged
        ' handlers, which enable Save and disable Delete; setting the buttons last overrides them.
        butDelete.Enabled = True
        butSave.Enabled = False


    End Sub

    ''' <summary>
    ''' Runs on every key release. Three characters after removing "_" and spaces turns the box
    ''' white and stores the value in My.Settings, though it is not written to disk until
    ''' FormClosing saves.
    ''' </summary>
    Private Sub txtAreaCode_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAreaCode.KeyUp


        Dim tmpnumber As String = Trim(Replace(txtAreaCode.Text, "_", ""))
        tmpnumber = Trim(Replace(tmpnumber, " ", ""))
        If Len(tmpnumber) = 3 Then
            txtAreaCode.BackColor = Color.White
            My.Settings.AreaCode = txtAreaCode.Text
        Else
            txtAreaCode.BackColor = Color.Red

        End If

    End Sub

    ''' <summary>
    ''' For example, "(123) 45_-____" reduces to "12345", five characters, so the box turns red and
    ''' add and save refuse the number.
    ''' </summary>
    Private Sub txtPhoneNumber_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPhoneNumber.KeyUp

        'change colour of the textbox to indicate if there is enough digits to allow save or add.

        Dim tmpnumber As String = Trim(Replace(txtPhoneNumber.Text, "_", ""))
        tmpnumber = Trim(Replace(tmpnumber, " ", ""))
        tmpnumber = Trim(Replace(tmpnumber, "(", ""))
        tmpnumber = Trim(Replace(tmpnumber, ")", ""))
        tmpnumber = Trim(Replace(tmpnumber, "-", ""))
        If Len(tmpnumber) = 10 Then
            txtPhoneNumber.BackColor = Color.White
        Else
            txtPhoneNumber.BackColor = Color.Red
        End If

    End Sub

    Private Sub txtPhoneNumber_MaskInputRejected(ByVal sender As Object, ByVal e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles txtPhoneNumber.MaskInputRejected

    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if wired up from elsewhere. Missing inputs end it
    ''' silently, and it rewrites the file without sorting the list or refilling the combo.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        Dim loc As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\magicJackBlocker\number.txt"
        Dim tmpnumber As String
        Dim x As Integer
        Dim y As Integer
        x = FreeFile()
        If lvNumbers.SelectedItems.Count = 0 Then Exit Sub
        If cobNumber.Text = "" Then Exit Sub
        If txtName.Text = "" Then Exit Sub

        Select Case txtPhoneNumber.BackColor

            Case Is = Color.Red
                MsgBox("A complete phone number has not been entered.", vbInformation, "Invalid phone number.")
                Exit Sub
            Case Is = Color.White
                tmpnumber = Trim(Replace(txtPhoneNumber.Text, "_", ""))
                tmpnumber = Trim(Replace(tmpnumber, " ", ""))
                tmpnumber = Trim(Replace(tmpnumber, "(", ""))
                tmpnumber = Trim(Replace(tmpnumber, ")", ""))
                tmpnumber = Trim(Replace(tmpnumber, "-", ""))
                If Not Len(tmpnumber) = 10 Then
                    MsgBox("A complete phone number has not been entered.", vbInformation, "Invalid phone number.")
                    Exit Sub
                End If

        End Select

        Dim digit As String


        ' digit gains a leading "*" unless it already has one, but the next row.Text assignment
        ' replaces it with the combo text.
        If Not Strings.Left(cobNumber.Text, 1) = "*" Then
            digit = "*" & cobNumber.Text
        Else
            digit = cobNumber.Text
        End If

        Dim row As New ListViewItem(digit)
        row.Text = cobNumber.Text
        row.SubItems.Add(Replace(txtPhoneNumber.Text, " ", ""))
        row.SubItems.Add(txtName.Text)
        lvNumbers.Items.Add(row)


        frmMain.FileOpened = True
        FileOpen(x, loc, OpenMode.Output)
        For y = 0 To lvNumbers.Items.Count - 1
            PrintLine(x, lvNumbers.Items(y).SubItems(0).Text & "[" & _
                      lvNumbers.Items(y).SubItems(1).Text & "[" & _
                      lvNumbers.Items(y).SubItems(2).Text)

        Next

        FileClose(x)
        frmMain.FileOpened = False

        cobNumber.Text = ""
        txtPhoneNumber.Text = ""
        txtName.Text = ""

    End Sub

    ''' <summary>
    ''' Any edit to the name switches the form to save mode: Delete is disabled and Save is enabled.
    ''' </summary>
    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        butDelete.Enabled = False
        butSave.Enabled = True
    End Sub


    ''' <summary>
    ''' Same switch to save mode as editing the name.
    ''' </summary>
    Private Sub txtPhoneNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPhoneNumber.TextChanged
        butDelete.Enabled = False
        butSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Same switch to save mode as editing the name.
    ''' </summary>
    Private Sub cobNumber_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cobNumber.SelectedIndexChanged
        butDelete.Enabled = False
        butSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Swaps the phone and name of the selected row with the row above while the dial numbers stay
    ''' in place. With rows "1/A" and "2/B" and "2/B" selected, the result is "1/B" then "2/A". The
    ''' file is not rewritten.
    ''' </summary>
    Private Sub picUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picUp.Click
        On Error Resume Next
        If lvNumbers.SelectedItems.Count = 0 Then Exit Sub
        Dim index As Integer = lvNumbers.SelectedItems(0).Index ' store the index to all other except first row
        If index = 0 Then Exit Sub
        Dim text As String = lvNumbers.Items.Item(index).SubItems(0).Text
        Dim text2 As String = lvNumbers.Items.Item(index).SubItems(1).Text
        Dim text3 As String = lvNumbers.Items.Item(index).SubItems(2).Text
        Dim item2 As New ListViewItem
        item2.Text = text
        item2.SubItems.Add(text2)
        item2.SubItems.Add(text3)
        text = lvNumbers.Items.Item(index - 1).SubItems(0).Text
        text2 = lvNumbers.Items.Item(index - 1).SubItems(1).Text
        text3 = lvNumbers.Items.Item(index - 1).SubItems(2).Text
        'now do some hard-work
        Dim temp As String = item2.Text
        item2.Text = text
        Dim item1 As New ListViewItem
        item1.Text = temp
        item1.SubItems.Add(text2)
        item1.SubItems.Add(text3)

        ' The higher index is removed first so that index - 1 still points at the row above.
        lvNumbers.Items.Item(index).Remove()
        lvNumbers.Items.Item(index - 1).Remove()
        lvNumbers.Items.Insert(index - 1, item2) 'item2 for +1 value
        lvNumbers.Items.Insert(index, item1) 'item1 for -1 index value
        lvNumbers.Focus()
        lvNumbers.Items.Item(index - 1).EnsureVisible()
        lvNumbers.Items.Item(index - 1).Selected = True


        ' The sound is loaded by relative path from the working directory, and the call blocks
        ' until the sound ends; On Error Resume Next carries on if it fails.
        My.Computer.Audio.Play("tick.wav", AudioPlayMode.WaitToComplete)
    End Sub

    ''' <summary>
    ''' Unlike picUp, this moves the whole selected row, number included, one place down. The file
    ''' is not rewritten.
    ''' </summary>
    Private Sub picDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picDown.Click
        On Error Resume Next
        If lvNumbers.SelectedItems.Count = 0 Then Exit Sub
        Dim index As Integer = lvNumbers.SelectedItems(0).Index ' store the index
        ' The last row cannot move down.
        If lvNumbers.Items.Count = index + 1 Then Exit Sub ' make sure that there is an inde +1 item value
        Dim text As String = lvNumbers.Items.Item(index).SubItems(0).Text
        Dim text2 As String = lvNumbers.Items.Item(index).SubItems(1).Text
        Dim text3 As String = lvNumbers.Items.Item(index).SubItems(2).Text
        'now do some hard-work
        Dim item1 As New ListViewItem
        item1.Text = text
        item1.SubItems.Add(text2)
        item1.SubItems.Add(text3)
        lvNumbers.Items.Item(index).Remove()
        ' After the removal the list is one shorter, so inserting at index + 1 places the row just
        ' after its former neighbour.
        lvNumbers.Items.Insert(index + 1, item1)
        lvNumbers.Focus()
        lvNumbers.Items.Item(index + 1).EnsureVisible()
        lvNumbers.Items.Item(index + 1).Selected = True


        My.Computer.Audio.Play("tick.wav", AudioPlayMode.WaitToComplete)
    End Sub

    ''' <summary>
    ''' Works like butClose but does not set frmMain.AreaCode here; FormClosing copies it from
    ''' My.Settings once RegSaved is true.
    ''' </summary>
    Private Sub picExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picExit.Click

        On Error Resume Next


        Dim tmpnumber As String = Trim(Replace(txtAreaCode.Text, "_", ""))
        tmpnumber = Trim(Replace(tmpnumber, " ", ""))

        If Len(tmpnumber) = 3 Then
            My.Settings.AreaCode = txtAreaCode.Text
            RegSaved = True
            Me.Close()
        Else
            Dim msg As MsgBoxResult = MsgBox("Quick Dial Area Code have not been entered. Please enter your area code now.", , "Enter Your Area Code.")
            Do Until msg = MsgBoxResult.Ok
                txtAreaCode.BackColor = Color.Red
            Loop
        End If


    End Sub

    ''' <summary>
    ''' The negated click point inside the form, saved on MouseDown.
    ''' </summary>
    Dim mouseOffset As Point
    Private Sub frmQuickDial_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        mouseOffset = New Point(-e.X, -e.Y)
    End Sub

    ''' <summary>
    ''' Keeps the grabbed point under the cursor. A press at (40,10) gives an offset of (-40,-10),
    ''' so with the cursor at screen (500,300) the form moves to (460,290).
    ''' </summary>
    Private Sub frmQuickDial_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim mousePos As Point = Control.MousePosition
            mousePos.Offset(mouseOffset.X, mouseOffset.Y)
            Me.Location = mousePos
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the check box into My.Settings.AddCall; FormClosing writes it to disk when it saves
    ''' the settings.
    ''' </summary>
    Private Sub DailNumberAddYesNo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DailNumberAddYesNo.CheckedChanged
        If DailNumberAddYesNo.Checked = True Then
            My.Settings.AddCall = True
        Else
            My.Settings.AddCall = False
        End If
    End Sub

End Class
