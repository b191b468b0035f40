Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Each test starts the program through its own Sub main on a thread of its own, and clicks as a
''' user would; modal boxes are answered from the test. The tests share the program's globals, so
''' they stay in this one class and run one at a time.
''' </summary>
Public Class JobTests
    Implements IDisposable

    ''' <summary>
    ''' The program's Sub main runs on a thread of its own, so this thread stays free to wait for
    ''' windows and answer boxes while the program's thread sits in a modal loop; the constructor
    ''' starts it and Dispose joins it.
    ''' </summary>
    Private ReadOnly App As New Threading.Thread(AddressOf M_Main.main)
    ''' <summary>
    ''' Each test gets its own random folder, so copied samples and written CSV files never meet
    ''' across tests; Dispose deletes it with all it holds.
    ''' </summary>
    Private ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    Private ReadOnly Main As Frm_main

    Public Sub New()
        IO.Directory.CreateDirectory(Folder)
        ' Every .dbf beside the test assembly is copied in, so TagFile paths and the wide file the
        ' program derives both resolve inside Folder.
        For Each Sample As String In IO.Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.dbf")
            IO.File.Copy(Sample, IO.Path.Combine(Folder, IO.Path.GetFileName(Sample)))
        Next
        ' WinForms and its common dialogs need a single-threaded apartment, and the state must be
        ' set before Start.
        App.SetApartmentState(Threading.ApartmentState.STA)
        App.Start()
        ' Invoke on Main needs a window handle, so the constructor waits until the form has one,
        ' not just until it exists.
        Main = WaitFor(Function(F) TypeOf F Is Frm_main)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Application.Exit has to run on the program's thread; this is skipped when the thread has
        ' already ended, as in ExitEndsTheProgram.
        If App.IsAlive Then Main.Invoke(New MethodInvoker(AddressOf Application.Exit))
        ' Waiting for the program to end before deleting means it is done with the folder.
        App.Join()
        IO.Directory.Delete(Folder, True)
    End Sub

    ''' <summary>
    ''' Runs a user's action on the program's thread.
    ''' </summary>
    Private Sub Act(ByVal Action As MethodInvoker)
        ' Invoke returns only after the action ran and rethrows any exception from it here.
        Main.Invoke(Action)
    End Sub

    Private Function WaitFor(ByVal Match As Func(Of Form, Boolean)) As Form
        ' Polls every 50 ms for 200 tries, about 10 seconds, before giving up.
        For Attempt As Integer = 1 To 200
            Threading.Thread.Sleep(50)
            Try
                ' ToArray snapshots OpenForms; a change made meanwhile on the program's thread
                ' throws during enumeration, and that try is simply repeated.
                For Each Open As Form In Application.OpenForms.Cast(Of Form).ToArray()
                    If Match(Open) AndAlso Open.IsHandleCreated Then Return Open
                Next
            Catch Changed As InvalidOperationException      'The program's thread opened or closed one
            End Try
        Next
        Throw New TimeoutException("No such window opened.")
    End Function

    ''' <summary>
    ''' Clicks a button whose handler opens a modal box, and answers the box.
    ''' </summary>
    Private Sub ClickAndAnswer(ByVal Button As Button, ByVal Answer As Action(Of Form))
        ' BeginInvoke is needed because the handler's ShowDialog keeps the program's thread in a
        ' modal loop; Invoke would not return until the box closed.
        Dim Click As IAsyncResult = Main.BeginInvoke(New MethodInvoker(AddressOf Button.PerformClick))
        ' Any modal form matches, so this finds the right box only while one modal box is open.
        Dim Box As Form = WaitFor(Function(F) F.Modal)
        ' The modal loop still pumps messages, so the answer runs on the program's thread while
        ' the click is pending.
        Act(Sub() Answer(Box))
        ' Waits for the click handler to finish after the box closes and rethrows its exception.
        Main.EndInvoke(Click)
    End Sub

    Private Function TagFile(ByVal Line As String) As String
        ' For example, Line1 gives Folder\Line1(Tagname).dbf, which the dialog's *(Tagname).dbf
        ' filter shows.
        Return IO.Path.Combine(Folder, Line & "(Tagname).dbf")
    End Function

    ''' <summary>
    ''' Picks the tag file in the file dialog, then clicks OK.
    ''' </summary>
    Private Sub LoadTags(ByVal Line As String)
        ClickAndAnswer(Main.But_FileName, Sub(Box)
                                               ' Types the path into the dialog's focused control
                                               ' and presses its accept button.
                                               Box.ActiveControl.Text = TagFile(Line)
                                               Box.AcceptButton.PerformClick()
                                           End Sub)
        ' OK is clicked only after the dialog has returned, so the text box already holds the
        ' path.
        Act(AddressOf Main.But_OK.PerformClick)
    End Sub

    Private Sub Move(ByVal Button As Button, ByVal List As ListView, ByVal Focused As String)
        Act(Sub()
                ' With Nothing the current focused item stays, which the tests show is the first
                ' one.
                If Focused IsNot Nothing Then List.FocusedItem = List.FindItemWithText(Focused)
                Button.PerformClick()
            End Sub)
    End Sub

    Private Function Items(ByVal List As ListView) As String()
        ' Texts come back in display order, which the assertions compare exactly.
        Return List.Items.Cast(Of ListViewItem).Select(Function(Item) Item.Text).ToArray()
    End Function

    Private Function OpenTimeRange() As frm_time
        ' Act returns once the click handler does, so the Time Range window is shown without
        ' blocking; WaitFor then finds it.
        Act(AddressOf Main.But_Convert.PerformClick)
        Return WaitFor(Function(F) TypeOf F Is frm_time)
    End Function

    ''' <summary>
    ''' Converts through the Time Range window, all rows when From is Nothing, and returns the CSV.
    ''' </summary>
    Private Function Convert(ByVal Line As String, Optional ByVal From As String = Nothing, Optional ByVal [To] As String = Nothing) As String()
        Dim Csv As String = IO.Path.Combine(Folder, Line & "(Wide).csv")
        ' Deleting first means a run that writes nothing leaves no file, so ReadAllLines throws
        ' FileNotFoundException, as the time-range test expects.
        IO.File.Delete(Csv)
        Dim Window As frm_time = OpenTimeRange()
        If From IsNot Nothing Then
            ' RB_Range is clicked first so both boxes are enabled before their text is set.
            Act(Sub()
                    Window.RB_Range.PerformClick()
                    Window.txt_from.Text = From
                    Window.Txt_to.Text = [To]
                End Sub)
        End If
        ' The run ends in a modal box, a notice or a refusal, answered with its accept button; the
        ' CSV is read only after the handler returned.
        ClickAndAnswer(Window.bt_Convert, Sub(Box) Box.AcceptButton.PerformClick())
        Return IO.File.ReadAllLines(Csv)
    End Function

    <Fact>
    Public Sub StartShowsTheMainWindowWithControlsDisabled()
        Assert.Equal("DBF2CVS", Main.Text)
        Assert.True(Main.Visible)
        Assert.False(Main.LV_OrgTag.Enabled)
        Assert.False(Main.LV_NewTag.Enabled)
        Assert.False(Main.But_OK.Enabled)
        Assert.False(Main.But_Convert.Enabled)
    End Sub

    <Fact>
    Public Sub FileChooserFillsTheTextBoxAndEnablesOK()
        ClickAndAnswer(Main.But_FileName, Sub(Box) Box.CancelButton.PerformClick())
        Assert.False(Main.But_OK.Enabled)
        Assert.Equal("Tagname File (*(Tagname).dbf)|*(Tagname).dbf", Main.OFD_TagName.Filter)

        LoadTags("Line1")
        Assert.Equal(TagFile("Line1"), Main.txt_TagNameFile.Text)
        Assert.True(Main.But_OK.Enabled)
    End Sub

    <Fact>
    Public Sub OKLoadsTheTagsAndTheNamesOfTheWideFile()
        LoadTags("Line1")
        Assert.Equal({"Tank\Level", "Tank\Temp", "Pump\Speed", "Valve\Open"}, Items(Main.LV_OrgTag))
        ' After the first entry, TagValue counts 0 to 3 in the order of the list.
        Assert.Equal({0, 1, 2, 3}, GTag.Skip(1).Select(Function(Tag) Tag.TagValue))
        Assert.Equal(Folder & IO.Path.DirectorySeparatorChar, GPathName)
        ' Line1(Tagname).dbf leads to Line1(Wide), and the sheet bears the file's name too.
        Assert.Equal("Line1(Wide)", GFileName)
        Assert.Equal("Line1(Wide)", GSheetName)

        Act(Sub()
                Main.txt_TagNameFile.Text = ""
                Main.But_OK.PerformClick()
            End Sub)
        Assert.False(Main.But_OK.Enabled)
    End Sub

    <Fact>
    Public Sub AddMovesTheFocusedTagOrTheFirst()
        LoadTags("Line1")
        Move(Main.But_Add, Main.LV_OrgTag, Nothing)
        Move(Main.But_Add, Main.LV_OrgTag, "Valve\Open")
        Assert.Equal({"Tank\Temp", "Pump\Speed"}, Items(Main.LV_OrgTag))
        Assert.Equal({"Tank\Level", "Valve\Open"}, Items(Main.LV_NewTag))
        ' The first Add, with nothing focused, moved Tank\Level (0); the second moved Valve\Open
        ' (3).
        Assert.Equal({0, 3}, OutTag.Skip(1).Select(Function(Tag) Tag.TagValue))
        Assert.True(Main.But_Convert.Enabled)
    End Sub

    <Fact>
    Public Sub RemoveReturnsTheTagToTheEndAndLeavesNoColumnForIt()
        LoadTags("Line1")
        Move(Main.But_Add, Main.LV_OrgTag, "Pump\Speed")
        Move(Main.But_Add, Main.LV_OrgTag, Nothing)
        Move(Main.But_Del, Main.LV_NewTag, Nothing)
        Assert.Equal({"Tank\Temp", "Valve\Open", "Pump\Speed"}, Items(Main.LV_OrgTag))
        Assert.Equal({"Tank\Level"}, Items(Main.LV_NewTag))
        ' With only Tank\Level left, the first row is the time then 10.5, each quoted.
        Assert.Equal("""09:59:50"",""10.5""", Convert("Line1")(0))

        Move(Main.But_Del, Main.LV_NewTag, "Tank\Level")
        Assert.Equal("Tank\Level", Items(Main.LV_OrgTag).Last())
        Assert.Empty(Items(Main.LV_NewTag))
        Assert.False(Main.But_Convert.Enabled)
    End Sub

    <Fact>
    Public Sub TimeRangeWindowSwitchesTheTimeBoxesAndCancels()
        LoadTags("Line1")
        Move(Main.But_Add, Main.LV_OrgTag, Nothing)
        Dim Window As frm_time = OpenTimeRange()
        Assert.True(Window.rb_allrow.Checked)
        Assert.False(Window.txt_from.Enabled Or Window.Txt_to.Enabled)
        Act(AddressOf Window.RB_Range.PerformClick)
        Assert.True(Window.txt_from.Enabled And Window.Txt_to.Enabled)
        Act(AddressOf Window.rb_allrow.PerformClick)
        Assert.False(Window.txt_from.Enabled Or Window.Txt_to.Enabled)
        Act(AddressOf Window.bt_Cancel.PerformClick)
        Assert.True(Window.IsDisposed)
    End Sub

    <Theory>
    <InlineData("Line1")>
    <InlineData("Line2")>
    Public Sub ConvertWritesEveryRowWithTheChosenTags(ByVal Line As String)
        LoadTags(Line)
        Move(Main.But_Add, Main.LV_OrgTag, "Pump\Speed")
        Move(Main.But_Add, Main.LV_OrgTag, "Tank\Level")
        ' Columns follow the order of adding, Pump\Speed before Tank\Level, and both files give
        ' the same rows.
        Assert.Equal({"""09:59:50"",""300"",""10.5""", """10:00:00"",""310"",""11""",
                      """10:15:30"",""320"",""12.5""", """11:00:00"",""330"",""13"""}, Convert(Line))
    End Sub

    <Fact>
    Public Sub ConvertKeepsTheRowsInsideTheTimeRange()
        LoadTags("Line1")
        Move(Main.But_Add, Main.LV_OrgTag, "Tank\Temp")
        ' Both ends are kept: 10:00:00 and 11:00:00 stay, 09:59:50 is dropped.
        Assert.Equal({"""10:00:00"",""20.5""", """10:15:30"",""21""", """11:00:00"",""21.5"""},
                     Convert("Line1", "10:00", "11:00"))
        ' Empty From and To keep all four rows.
        Assert.Equal(4, Convert("Line1", "", "").Length)
        ' Text that is no time is refused with a message, and nothing is written.
        Assert.Throws(Of IO.FileNotFoundException)(Function() Convert("Line1", "10:00", "abc"))
    End Sub

    <Fact>
    Public Sub ExitEndsTheProgram()
        Act(AddressOf Main.But_Exit.PerformClick)
        ' Join returns True only if the program's thread ended within 10 seconds.
        Assert.True(App.Join(10000))
    End Sub
End Class
