Imports System.IO
Imports Microsoft.Win32

' Each test drives frmMain as modMain starts it, on a registry of its own (MONO_REGISTRY_PATH),
' and answers the dialogs that the window opens.
Public Class FrmMainTests
    Implements IDisposable

    Private ReadOnly Main As New frmMain
    ''' <summary>
    ''' Replies for the dialogs that Answering's action opens, taken in the order they were queued.
    ''' </summary>
    Private ReadOnly Answers As New Queue(Of Action(Of Form))
    ''' <summary>
    ''' Captions of the dialogs answered during the current Answering call.
    ''' </summary>
    Private ReadOnly Seen As New List(Of String)
    ''' <summary>
    ''' A Forms timer ticks only while a message loop runs, so during a synchronous action it fires
    ''' inside the modal dialog's own loop.
    ''' </summary>
    Private WithEvents Answerer As New Timer With {.Interval = 50}

    Shared Sub New()
        ' This is set in the shared constructor so the path is in place before any instance
        ' constructor first touches Registry.
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Path.GetTempPath(), "AutRotCon.Tests.Registry"))
    End Sub

    Public Sub New()
        Using Software = Registry.LocalMachine.CreateSubKey("Software")
            ' False means a missing key raises no error, so every test starts with no key.
            Software.DeleteSubKeyTree("AutoRotation", False)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Main.Dispose()
        Answerer.Dispose()
    End Sub

    Private Shared Sub Store(ByVal ParamArray Titles() As String)
        Using Key = Registry.LocalMachine.CreateSubKey("Software\AutoRotation")
            For i = 0 To Titles.Length - 1
                Key.SetValue(CStr(i), Titles(i))
            Next
            ' Store("Notes", "Mail") writes the values "0" = Notes and "1" = Mail, and 2 under
            ' this count name.
            Key.SetValue("总计   ", Titles.Length)
        End Using
    End Sub

    Private Shared Function Stored() As String()
        Using Key = Registry.LocalMachine.OpenSubKey("Software\AutoRotation")
            ' This reads the count and then that many numbered values; OpenSubKey gives Nothing
            ' for a missing key, so this needs a save to have created it.
            Return Enumerable.Range(0, CInt(Key.GetValue("总计   "))).Select(Function(i) CStr(Key.GetValue(CStr(i)))).ToArray()
        End Using
    End Function

    ' The list as the window shows it, in the form that a save stores.
    Private Shared Function Listed(ByVal Window As frmMain) As String()
        Return Window.lvwItem.Items.Cast(Of ListViewItem)().Select(Function(Item) If(Item.Checked, "", "[DISABLED]") & Item.Text).ToArray()
    End Function

    ' Runs Action, answering each dialog that it opens with the next reply, or Cancel when none is
    ' left, and returns the captions of those dialogs.
    Private Function Answering(ByVal Action As Action, ByVal ParamArray Replies() As Action(Of Form)) As List(Of String)
        ' The caller gets Seen itself, so it must use the result before the next Answering call
        ' clears it.
        Seen.Clear()
        Array.ForEach(Replies, AddressOf Answers.Enqueue)
        Answerer.Start()
        Action()
        Answerer.Stop()
        Return Seen
    End Function

    Private Sub Answerer_Tick() Handles Answerer.Tick
        ' It takes the last modal form not yet answered, so a dialog opened over another is
        ' answered first, and one already given a result is not answered again.
        Dim Dialog = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(Open) Open.Modal AndAlso Open.DialogResult = DialogResult.None)
        If Dialog Is Nothing Then Exit Sub
        Seen.Add(Dialog.Text)
        ' With no reply left, Cancel closes the dialog so the action can return and the test does
        ' not hang.
        If Answers.Count > 0 Then Answers.Dequeue()(Dialog) Else Dialog.DialogResult = DialogResult.Cancel
    End Sub

    ' A reply that types Typed into an InputBox, when given, and presses Button.
    Private Shared Function Press(ByVal Button As DialogResult, Optional ByVal Typed As String = Nothing) As Action(Of Form)
        Return Sub(Dialog)
                   ' Single throws unless the dialog holds exactly one TextBox, so typed replies
                   ' fit only input dialogs.
                   If Typed IsNot Nothing Then Dialog.Controls.OfType(Of TextBox)().Single().Text = Typed
                   Dialog.DialogResult = Button
               End Sub
    End Function

    <Fact>
    Public Sub Start_ShowsStoredTitlesWithCheckStatesAndCount()
        Store("Notes", "[DISABLED]Calendar", "Calc")
        ' A stored key loads without opening any dialog.
        Assert.Empty(Answering(AddressOf Main.Show))
        Assert.Equal({"Notes", "[DISABLED]Calendar", "Calc"}, Listed(Main))
        ' The first column's header carries the item count, here 3.
        Assert.Equal("3 项目     ", Main.lvwItem.Columns(0).Text)
    End Sub

    <Fact>
    Public Sub Start_WithoutKey_SaysUnsupportedAndListsNothing()
        ' With no key, loading opens exactly one dialog, which is answered OK.
        Assert.Equal({"错误   "}, Answering(AddressOf Main.Show, Press(DialogResult.OK)))
        Assert.Empty(Main.lvwItem.Items)
        Assert.Equal("0 项目     ", Main.lvwItem.Columns(0).Text)
    End Sub

    <Fact>
    Public Sub Add_TakesNewTitleCheckedAndRefusesOneInTheList()
        Store("Notes")
        Answering(AddressOf Main.Show)
        ' Only the input dialog opens, and the typed title is appended, checked, after the
        ' existing items.
        Assert.Equal({"新建项目    "}, Answering(AddressOf Main.btnItemAdd.PerformClick, Press(DialogResult.OK, "Mail")))
        Assert.Equal({"Notes", "Mail"}, Listed(Main))
        Assert.Equal("2 项目     ", Main.lvwItem.Columns(0).Text)

        ' A title already in the list brings up the error dialog after the input box and leaves
        ' the list unchanged.
        Assert.Equal({"新建项目    ", "错误   "}, Answering(AddressOf Main.btnItemAdd.PerformClick, Press(DialogResult.OK, "Notes"), Press(DialogResult.OK)))
        Assert.Equal({"Notes", "Mail"}, Listed(Main))
    End Sub

    <Fact>
    Public Sub Edit_TakesNewOrOwnTitleKeepsItOnCancelAndRefusesAnotherItems()
        Store("Notes", "Mail")
        Answering(AddressOf Main.Show)
        ' With no focused item, Edit opens no dialog.
        Assert.Empty(Answering(AddressOf Main.btnItemEdit.PerformClick))

        Main.lvwItem.FocusedItem = Main.lvwItem.Items(0)
        Answering(AddressOf Main.btnItemEdit.PerformClick, Press(DialogResult.OK, "Memo"))
        Assert.Equal({"Memo", "Mail"}, Listed(Main))
        ' No reply is queued, so the input box gets Cancel and the title stays.
        Answering(AddressOf Main.btnItemEdit.PerformClick)
        Assert.Equal({"Memo", "Mail"}, Listed(Main))
        ' Retyping the item's own title is accepted, so only the input dialog appears.
        Assert.Equal(1, Answering(AddressOf Main.btnItemEdit.PerformClick, Press(DialogResult.OK, "Memo")).Count)

        Assert.Contains("错误   ", Answering(AddressOf Main.btnItemEdit.PerformClick, Press(DialogResult.OK, "Mail"), Press(DialogResult.OK)))
        Assert.Equal({"Memo", "Mail"}, Listed(Main))
    End Sub

    <Fact>
    Public Sub Remove_TakesFocusedItemAndCountFollows()
        Store("Notes", "Mail")
        Answering(AddressOf Main.Show)
        Main.lvwItem.FocusedItem = Main.lvwItem.Items(0)
        ' This click runs outside Answering, so any modal dialog would block it; Remove must act
        ' on the focused item without asking.
        Main.btnItemRemove.PerformClick()
        Assert.Equal({"Mail"}, Listed(Main))
        Assert.Equal("1 项目     ", Main.lvwItem.Columns(0).Text)
    End Sub

    <Fact>
    Public Sub Save_StoresNumberedValuesAndCountThatReloadShows()
        Store("Notes", "Mail")
        Answering(AddressOf Main.Show)
        Main.lvwItem.Items(0).Checked = False
        ' No declines the reset prompt, so the save completes without a reboot call.
        Answering(AddressOf Main.mnuSave.PerformClick, Press(DialogResult.No))
        Assert.Equal({"[DISABLED]Notes", "Mail"}, Stored())

        ' A second window reads the same key, which shows the save round-trips the checked state.
        Using Reloaded As New frmMain
            Answering(AddressOf Reloaded.Show)
            Assert.Equal({"[DISABLED]Notes", "Mail"}, Listed(Reloaded))
        End Using
    End Sub

    <Fact>
    Public Sub Save_ResetsTheDeviceOnlyWhenAnsweredYes()
        Store("Notes")
        Answering(AddressOf Main.Show)
        Dim Output As New StringWriter
        Dim Standard = Console.Out
        ' Console output is captured because KernelIoControl reports the reboot code on standard
        ' output.
        Console.SetOut(Output)
        Try
            Answering(AddressOf Main.mnuSave.PerformClick, Press(DialogResult.No))
            ' After No, KernelIoControl is never called and nothing is written.
            Assert.Equal("", Output.ToString())
            Answering(AddressOf Main.mnuSave.PerformClick, Press(DialogResult.Yes))
            ' Yes leads to the reboot call, and its control code appears in hex as 101003C.
            Assert.Contains("&H101003C", Output.ToString())
        Finally
            ' Restoring the writer in Finally keeps later tests writing to the real output even
            ' when an assert fails.
            Console.SetOut(Standard)
        End Try
    End Sub

    <Fact>
    Public Sub Save_WithoutKey_RetryCreatesTheKeyThatReloadShows()
        Answering(AddressOf Main.Show, Press(DialogResult.OK))
        Answering(AddressOf Main.btnItemAdd.PerformClick, Press(DialogResult.OK, "Notes"))
        ' Yes answers the first dialog the save opens for the missing key, and No answers the
        ' second; the key then exists with a count of 1.
        Answering(AddressOf Main.mnuSave.PerformClick, Press(DialogResult.Yes), Press(DialogResult.No))
        Assert.Equal({"Notes"}, Stored())

        Using Reloaded As New frmMain
            ' Once the save has created the key, a new window loads without any error dialog.
            Assert.Empty(Answering(AddressOf Reloaded.Show))
            Assert.Equal({"Notes"}, Listed(Reloaded))
        End Using
    End Sub

    <Fact>
    Public Sub Help_ShowsItsTextAndClosesOnOk()
        Store("Notes")
        Answering(AddressOf Main.Show)
        Dim HelpText As String = Nothing
        Dim Ok = Sub(Dialog As Form)
                     ' The label is read before the click, because the Ok item closes the dialog.
                     HelpText = Dialog.Controls("lblHelp").Text
                     Dialog.Menu.MenuItems(0).PerformClick()
                 End Sub
        Assert.Equal({"帮助  "}, Answering(AddressOf Main.btnHelp.PerformClick, Ok))
        ' The help text must mention each of the four button captions.
        For Each Button In {"添加", "编辑", "移除", "保存"}
            Assert.Contains(Button, HelpText)
        Next
    End Sub

    <Fact>
    Public Sub Layout_KeepsListAndButtonsInsideTheClientArea()
        Store("Notes", "Mail")
        Answering(AddressOf Main.Show)
        Dim Buttons = {Main.btnItemAdd, Main.btnItemEdit, Main.btnItemRemove, Main.btnHelp}
        ' An empty AutoScrollPosition means the form was not scrolled, so the bounds below are in
        ' client coordinates.
        Assert.Equal(Point.Empty, Main.AutoScrollPosition)
        Assert.True(Main.ClientRectangle.Contains(Main.lvwItem.Bounds))
        For i = 0 To 3
            Assert.True(Main.ClientRectangle.Contains(Buttons(i).Bounds))
            Assert.True(Buttons(i).Top >= Main.lvwItem.Bottom)
            ' Each button lies below the list and starts at or after the right edge of the one
            ' before it, so none overlap.
            If i > 0 Then Assert.True(Buttons(i).Left >= Buttons(i - 1).Right)
        Next
    End Sub

    <Fact>
    Public Sub Exit_EndsTheMessageLoop()
        Store("Notes")
        Dim Ticks As Integer = 0
        ' A separate timer is used because modMain.Main blocks in Application.Run and Answering
        ' cannot wrap it.
        Dim Clicker As New Timer With {.Interval = 500}
        AddHandler Clicker.Tick, Sub()
                                     Ticks += 1
                                     Dim Started = Application.OpenForms.OfType(Of frmMain)().First()
                                     ' If Exit fails to end the loop, the second tick closes the
                                     ' window so the test ends, and the count of 2 then fails the
                                     ' assert.
                                     If Ticks = 1 Then Started.mnuExit.PerformClick() Else Started.Close()
                                 End Sub
        Clicker.Start()
        modMain.Main()
        Clicker.Dispose()
        ' A single tick proves that the Exit menu item alone ended Application.Run.
        Assert.Equal(1, Ticks)
    End Sub
End Class
