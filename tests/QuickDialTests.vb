''' <summary>
''' Exercises the Quick Dial window against a number.txt kept in the user's Documents folder. Open
''' writes or deletes that file and then builds a new form. Enter fills the entry fields, and Rows
''' flattens each list row to number[phone[name, the same shape as a line of the file, so the file
''' and the list can be compared directly. Each click that may show a message box goes through
''' Answering, which gives the chosen button and returns the texts shown.
''' </summary>
<Collection("Forms")>
Public Class QuickDialTests
    ''' <summary>
    ''' Each test starts from Open, which rewrites this file, so entries left by one test do not
    ''' reach the next.
    ''' </summary>
    Private ReadOnly NumberFile As String = FileIO.SpecialDirectories.MyDocuments & "/magicJackBlocker/number.txt"
    ''' <summary>
    ''' Open replaces this form, so the helpers always act on the window that was opened last.
    ''' </summary>
    Private Form As frmQuickDial

    ''' <summary>
    ''' Opens a fresh Quick Dial over a number.txt holding the lines, or none without lines.
    ''' </summary>
    Private Sub Open(ByVal ParamArray lines() As String)
        ' The folder must exist before WriteAllLines; CreateDirectory does nothing when it is
        ' already there.
        Directory.CreateDirectory(Path.GetDirectoryName(NumberFile))
        ' No lines means no file, which gives the form an empty list; File.Delete does not fail
        ' when the file is absent.
        If lines.Length = 0 Then File.Delete(NumberFile) Else File.WriteAllLines(NumberFile, lines)
        Run(Sub()
                ' Clearing the default instance makes the next read build a new form, which reads
                ' number.txt afresh.
                App.Forms.frmQuickDial = Nothing
                Form = App.Forms.frmQuickDial
                Form.Show()
            End Sub)
    End Sub

    ''' <summary>
    ''' Fills the entry fields as typing does: the phone field takes its colour on the key up.
    ''' </summary>
    Private Sub Enter(ByVal number As String, ByVal phone As String, ByVal name As String)
        Run(Sub()
                Form.cobNumber.Text = number
                Form.txtPhoneNumber.Text = phone
                ' Setting Text raises no KeyUp, and the phone field takes its colour only there,
                ' so Raise invokes the named On method directly.
                Raise(Form.txtPhoneNumber, "OnKeyUp", New KeyEventArgs(Keys.D0))
                Form.txtName.Text = name
            End Sub)
    End Sub

    Private Function Rows() As String()
        Dim texts As String() = Nothing
        ' row.Text is the number column, and SubItems 1 and 2 are the phone and name columns.
        Run(Sub() texts = Form.lvNumbers.Items.Cast(Of ListViewItem).Select(Function(row) row.Text & "[" & row.SubItems(1).Text & "[" & row.SubItems(2).Text).ToArray())
        Return texts
    End Function

    Private Sub SelectRow(ByVal index As Integer)
        Run(Sub() Form.lvNumbers.Items(index).Selected = True)
    End Sub

    <Fact>
    Public Sub AddWritesNumberFileAndSuggestsNextNumbers()
        Open()
        Enter("7", "2125551234", "Alice")
        ' Empty means the click showed no message box.
        Assert.Empty(Answering(DialogResult.OK, Sub() Form.butAdd.PerformClick()))
        ' The typed digits 2125551234 are saved formatted as (212)555-1234.
        Assert.Equal({"7[(212)555-1234[Alice"}, File.ReadAllLines(NumberFile))
        Assert.Equal({"7[(212)555-1234[Alice"}, Rows())
        ' The number box then offers the five numbers after the highest in use, 8 to 12 after 7,
        ' each with a leading space.
        Run(Sub() Assert.Equal({" 8", " 9", " 10", " 11", " 12"}, Form.cobNumber.Items.Cast(Of String)))
    End Sub

    <Fact>
    Public Sub LoadSortsNumbersAsNumbers()
        ' The file lists 10 before 9. A text sort would keep "10" first, so the expected 9, 10
        ' proves the numbers are compared as numbers.
        Open("10[(212)555-0010[Ten", "9[(212)555-0009[Nine")
        Assert.Equal({"9[(212)555-0009[Nine", "10[(212)555-0010[Ten"}, Rows())
        ' The suggestion is one past the highest number, 10, not one past the last line of the
        ' file.
        Run(Sub() Assert.Equal(" 11", Form.cobNumber.Text))
    End Sub

    <Fact>
    Public Sub AddRefusesIncompleteOrUsedEntries()
        Open("7[(212)555-0007[Used")
        ' Each case gives number, phone, name and the one message expected. "212555" has too few
        ' digits, "x" is no number, and "*7" still names the used digit 7.
        For Each refused In {({"", "2125551234", "Alice", "Quick Dial Number has not been entered."}),
                             ({"8", "2125551234", "", "A name has not been entered."}),
                             ({"8", "212555", "Alice", "A complete phone number has not been entered."}),
                             ({"x", "2125551234", "Alice", "You have not entered a vaild Quick Dial Number."}),
                             ({"*7", "2125551234", "Alice", "The digit 7 has already been used please select a new one."})}
            Enter(refused(0), refused(1), refused(2))
            Assert.Equal({refused(3)}, Answering(DialogResult.OK, Sub() Form.butAdd.PerformClick()))
        Next
        ' No refused entry may reach the file.
        Assert.Equal({"7[(212)555-0007[Used"}, File.ReadAllLines(NumberFile))
    End Sub

    <Fact>
    Public Sub SaveReplacesSelectedRowOnYesAndAddsNextNumberOnNo()
        Open("7[(212)555-0007[Old")
        SelectRow(0)
        Enter("7", "2125550007", "New")
        ' With a row selected and its number in use, Save asks first; Yes overwrites that row in
        ' place.
        Assert.Equal({"The Quick Dial digit number 7 has already been used. Would you like to updated it?"}, Answering(DialogResult.Yes, Sub() Form.butSave.PerformClick()))
        Assert.Equal({"7[(212)555-0007[New"}, File.ReadAllLines(NumberFile))
        SelectRow(0)
        Enter("7", "2125550008", "Other")
        ' No keeps the old row and adds the entry under the next free number, 8, instead of the
        ' typed 7.
        Answering(DialogResult.No, Sub() Form.butSave.PerformClick())
        Assert.Equal({"7[(212)555-0007[New", "8[(212)555-0008[Other"}, File.ReadAllLines(NumberFile))
        ' The next number follows the highest as a number: 11 after 9 and 10.
        Open("9[(212)555-0009[Nine", "10[(212)555-0010[Ten")
        SelectRow(0)
        Enter("5", "2125550011", "Eleven")
        ' With 5 unused no question is asked, yet the entry still lands under 11, not under the
        ' typed 5.
        Assert.Empty(Answering(DialogResult.No, Sub() Form.butSave.PerformClick()))
        Assert.Equal("11[(212)555-0011[Eleven", File.ReadAllLines(NumberFile).Last())
    End Sub

    <Fact>
    Public Sub DeleteRemovesSelectedRow()
        Open("1[(212)555-0001[A", "2[(212)555-0002[B")
        SelectRow(0)
        ' Both the file and the list must lose the selected first row.
        Run(Sub() Form.butDelete.PerformClick())
        Assert.Equal({"2[(212)555-0002[B"}, File.ReadAllLines(NumberFile))
        Assert.Equal({"2[(212)555-0002[B"}, Rows())
    End Sub

    <Fact>
    Public Sub UpMovesDetailsAboveAndDownMovesSelectionBelow()
        Open("1[(212)555-0001[A", "2[(212)555-0002[B")
        SelectRow(1)
        Run(Sub() Raise(Form.picUp, "OnClick", EventArgs.Empty))
        ' The numbers keep their places; the details move up.
        Assert.Equal({"1[(212)555-0002[B", "2[(212)555-0001[A"}, Rows())
        ' The selection follows the moved details up to row 0.
        Run(Sub() Assert.Equal(0, Form.lvNumbers.SelectedIndices(0)))
        Run(Sub() Raise(Form.picDown, "OnClick", EventArgs.Empty))
        ' Down moves the selection back to row 1.
        Run(Sub() Assert.Equal(1, Form.lvNumbers.SelectedIndices(0)))
    End Sub

    <Fact>
    Public Sub ColumnClickSortsAndMarksTheColumn()
        Open("1[(212)555-0001[Cy", "2[(212)555-0002[Al", "3[(212)555-0003[Bo")
        Dim names = Function() Rows().Select(Function(row) row.Split("["c)(2)).ToArray()
        ' Column 2 is Name. Its header gains "> " for an ascending sort.
        Run(Sub() Raise(Form.lvNumbers, "OnColumnClick", New ColumnClickEventArgs(2)))
        Run(Sub() Assert.Equal("> Name", Form.ColumnHeader3.Text))
        Assert.Equal({"Al", "Bo", "Cy"}, names())
        ' A second click on the same column flips to descending, marked "< ".
        Run(Sub() Raise(Form.lvNumbers, "OnColumnClick", New ColumnClickEventArgs(2)))
        Run(Sub() Assert.Equal("< Name", Form.ColumnHeader3.Text))
        Assert.Equal({"Cy", "Bo", "Al"}, names())
        ' A new column clears the old header's mark and sorts ascending. Numbers 1, 2, 3 put the
        ' names back in file order: Cy, Al, Bo.
        Run(Sub() Raise(Form.lvNumbers, "OnColumnClick", New ColumnClickEventArgs(0)))
        Run(Sub()
                Assert.Equal("Name", Form.ColumnHeader3.Text)
                Assert.Equal("> Number", Form.ColumnHeader1.Text)
            End Sub)
        Assert.Equal({"Cy", "Al", "Bo"}, names())
    End Sub

    <Fact>
    Public Sub ClosingNeedsThreeDigitAreaCodeAndSavesSettings()
        ' Both ways out, the Close button and the exit picture, face the same check, one on each
        ' pass of the loop.
        Dim closers As Action() = {Sub() Form.butClose.PerformClick(), Sub() Raise(Form.picExit, "OnClick", EventArgs.Empty)}
        Dim areaCodes As String() = {"555", "777"}
        For i As Integer = 0 To 1
            Dim areaCode As String = areaCodes(i)
            Open()
            Run(Sub()
                    ' Two digits turn the field red on the key up. Closing is then refused and the
                    ' form stays open.
                    Form.txtAreaCode.Text = "55"
                    Raise(Form.txtAreaCode, "OnKeyUp", New KeyEventArgs(Keys.D5))
                    Assert.Equal(Color.Red, Form.txtAreaCode.BackColor)
                End Sub)
            Assert.Equal({"Quick Dial Area Code have not been entered. Please enter your area code now."}, Answering(DialogResult.OK, closers(i)))
            Run(Sub()
                    Assert.False(Form.IsDisposed)
                    Form.txtAreaCode.Text = areaCode
                    Raise(Form.txtAreaCode, "OnKeyUp", New KeyEventArgs(Keys.D5))
                    ' Unticked so that reading AddCall back as False proves the setting was saved.
                    Form.DailNumberAddYesNo.Checked = False
                End Sub)
            Assert.Empty(Answering(DialogResult.OK, closers(i)))
            Run(Sub()
                    Dim settings As Global.MagicJackBlocker.My.MySettings = Global.MagicJackBlocker.My.MySettings.Default
                    Assert.True(Form.IsDisposed)
                    Assert.Equal(areaCode, App.Forms.frmMain.AreaCode)
                    ' The values held in memory are overwritten before Reload, so only values
                    ' saved on close can bring back the area code and False.
                    settings.AreaCode = ""
                    settings.AddCall = True
                    settings.Reload()
                    Assert.Equal(areaCode, settings.AreaCode)
                    Assert.False(settings.AddCall)
                End Sub)
        Next
    End Sub

    <Fact>
    Public Sub DraggingTheBackgroundMovesTheWindow()
        Open()
        Run(Sub()
                ' After a press at (30,10) in the form and a move, the window must sit so that
                ' this point stays under the pointer, at MousePosition less (30,10).
                Raise(Form, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 30, 10, 0))
                Dim expected As Point = Control.MousePosition
                expected.Offset(-30, -10)
                Raise(Form, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 31, 10, 0))
                Assert.Equal(expected, Form.Location)
            End Sub)
    End Sub
End Class
