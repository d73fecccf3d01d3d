' Lets the user edit a list of window titles kept under HKLM\Software\AutoRotation. Each title is
' stored as a string value named by its zero-based position, and a separate count value holds how
' many there are. A disabled title is stored with a "[DISABLED]" prefix. On load the values fill a
' checkable list view. Add, edit and remove change only the list view until save rewrites the
' registry from the list's current order and offers a device reset.
Imports AutRotCon.modMain
Imports Microsoft.Win32
Imports System.Collections.Generic

Public Class frmMain 

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadAutoRotationItemsToListView()
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        ExitApplication()
    End Sub

    ''' <summary>
    ''' Writes item i as value "i", with unchecked items prefixed, and then writes the count. Load
    ''' reads only values 0 to count-1, so values left over from a longer earlier list are never
    ''' read back. If the key is missing, the user is asked once to create it and the method calls
    ''' itself with Recurred set. A second failure shows an error and exits the application.
    ''' </summary>
    Private Sub SaveConfiguration(Optional ByVal Recurred As Boolean = False)
        Dim AutRotCountNew As Integer = 0
        Dim AutRotRegKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\AutoRotation", True)
        If AutRotRegKey IsNot Nothing Then
            Dim ItemToSave As String
            For Each ListViewItem As ListViewItem In lvwItem.Items
                AutRotCountNew += 1
                ItemToSave = ListViewItem.Text
                If ListViewItem.Checked = False Then ItemToSave = "[DISABLED]" & ListViewItem.Text
                AutRotRegKey.SetValue(CStr(AutRotCountNew - 1), ItemToSave)
            Next ListViewItem
            ' The count is written after the items, so it matches the number of values just
            ' written.
            AutRotRegKey.SetValue("总计   ", AutRotCountNew)
            AutRotRegKey.Close()
            If MsgBox("配置已保存. 你必须重启你的设备以使更改生效. 你想要立即重启设备吗?                                                                                           ", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                modMain.ResetPocketPC()
            End If
        Else
            If Recurred = False Then
                If MsgBox("无法保存配置. 这似乎是你的设备不支持自动旋转! 你想要重新尝试吗?                                                                                               ", MsgBoxStyle.YesNo, "错误   ") = MsgBoxResult.Yes Then
                    Dim RegTmp As RegistryKey = Registry.LocalMachine.OpenSubKey("Software", True)
                    RegTmp.CreateSubKey("AutoRotation")
                    RegTmp.Close()
                    SaveConfiguration(True)
                End If
            Else
                MsgBox("很抱歉, 操作失败!                  ", MsgBoxStyle.OkOnly, "错误   ")
                System.Windows.Forms.Application.Exit()
            End If
        End If
    End Sub

    Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        SaveConfiguration()
    End Sub

    Private Sub UpdateAutoRotationItemCounter()
        lvwItem.Columns(0).Text = lvwItem.Items.Count & " 项目     "
    End Sub

    ''' <summary>
    ''' Adds a new column header on every call, sized to the list width minus 4. The count caption
    ''' is filled in by UpdateAutoRotationItemCounter at the end.
    ''' </summary>
    Public Sub LoadAutoRotationItemsToListView()
        Dim listColHeader As New ColumnHeader
        listColHeader.Text = "正在载入项目...       "
        listColHeader.Width = lvwItem.Width - 4
        listColHeader.TextAlign = HorizontalAlignment.Right

        lvwItem.Columns.Add(listColHeader)

        Dim AutRotCount As Integer = 0
        Dim AutRotRegKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\AutoRotation", False)
        If AutRotRegKey IsNot Nothing Then
            ' A missing count value gives CInt(Nothing) = 0, so no items are loaded.
            AutRotCount = CInt(AutRotRegKey.GetValue("总计   "))

            Dim szItemValue As String
            Dim szItemNameOnly As String
            Dim AutoRotationEnabledState As CheckState

            For i As Integer = 0 To AutRotCount - 1
                szItemValue = AutRotRegKey.GetValue(CStr(i)).ToString()
                szItemNameOnly = szItemValue
                AutoRotationEnabledState = CheckState.Checked            'Enabled

                ' A length above 9 guarantees the 10 characters Substring needs, and UCase makes
                ' the prefix match case-insensitive. For example, "[disabled]Notes" loads as
                ' "Notes", unchecked.
                If szItemValue.Length > 9 AndAlso UCase(szItemValue.Substring(0, 10)) = "[DISABLED]" Then
                    szItemNameOnly = szItemValue.Substring(10)
                    AutoRotationEnabledState = CheckState.Unchecked              'Disabled
                End If


                Dim listItem As New ListViewItem
                listItem.Text = szItemNameOnly
                ' CheckState.Checked is 1 and Unchecked is 0, so CBool maps them to True and
                ' False.
                listItem.Checked = CBool(AutoRotationEnabledState)

                lvwItem.Items.Add(listItem)
            Next i

            AutRotRegKey.Close()
        Else
            MsgBox("这似乎是你的设备不支持自动旋转!                                                     ", MsgBoxStyle.OkOnly, "错误   ")
        End If

        UpdateAutoRotationItemCounter()
    End Sub

    Private Sub btnItemAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItemAdd.Click
        Dim WindowTitleNew As String
        Dim NewItem As New ListViewItem

        WindowTitleNew = InputBox("窗口标题        ", "新建项目    ")
        ' InputBox returns an empty string on cancel, so empty titles are never added.
        If WindowTitleNew = "" Then Exit Sub
        ' Index -1 matches no item, so the new title is compared against every existing one.
        If ValidateWindowTitleItemInList(WindowTitleNew, -1) Then
            NewItem.Text = WindowTitleNew
            NewItem.Checked = True
            lvwItem.Items.Add(NewItem)
            UpdateAutoRotationItemCounter()
        Else
            MsgBox("另外一个窗口已经使用了相同的标题!                                           ", MsgBoxStyle.OkOnly, "错误   ")
        End If
    End Sub

    Private Sub btnItemRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItemRemove.Click
        lvwItem.Items.Remove(lvwItem.FocusedItem)
        UpdateAutoRotationItemCounter()
    End Sub

    Private Sub btnItemEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItemEdit.Click
        If lvwItem.Items.Count = 0 OrElse lvwItem.FocusedItem Is Nothing Then Exit Sub
        Dim WindowTitleNew As String
        WindowTitleNew = InputBox("窗口标题        ", "新建项目    ", lvwItem.FocusedItem.Text)
        If WindowTitleNew = "" Then Exit Sub
        ' The edited item's own index is skipped, so keeping its current title is accepted.
        If ValidateWindowTitleItemInList(WindowTitleNew, lvwItem.FocusedItem.Index) Then
            lvwItem.FocusedItem.Text = WindowTitleNew
        Else
            MsgBox("另外一个窗口已经使用了相同的标题!                                           ", MsgBoxStyle.OkOnly, "错误   ")
        End If
    End Sub

    Private Sub ExitApplication()
        System.Windows.Forms.Application.Exit()
    End Sub

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Resize can fire before the designer has created the list view.
        If lvwItem Is Nothing Then Exit Sub
        Dim MainFormH As Integer = Me.ClientSize.Height
        Dim MainFormW As Integer = Me.ClientSize.Width
        Dim ButtonTop, MarginLeft As Integer
        Dim ButtonW As Double

        ' Leaves one button row plus 9 pixels of margins below the list.
        lvwItem.Height = MainFormH - btnItemAdd.Height - 9
        lvwItem.Left = 3
        lvwItem.Width = MainFormW - 6

        ButtonTop = lvwItem.Top + lvwItem.Height + 3
        MarginLeft = 3

        ' Four buttons share the width left after 3-pixel outer margins and three 3-pixel gaps.
        ' For example, a width of 240 gives (240-6-9)/4 = 56.25, which CInt rounds to 56.
        ButtonW = (MainFormW - 6 - MarginLeft * 3) / 4

        btnItemAdd.Top = ButtonTop
        btnItemEdit.Top = ButtonTop
        btnItemRemove.Top = ButtonTop
        btnHelp.Top = ButtonTop

        btnItemAdd.Width = CInt(ButtonW)
        btnItemEdit.Width = CInt(ButtonW)
        btnItemRemove.Width = CInt(ButtonW)
        btnHelp.Width = CInt(ButtonW)

        btnItemAdd.Left = MarginLeft
        btnItemEdit.Left = btnItemAdd.Left + btnItemAdd.Width + MarginLeft
        btnItemRemove.Left = btnItemEdit.Left + btnItemEdit.Width + MarginLeft
        btnHelp.Left = btnItemRemove.Left + btnItemRemove.Width + MarginLeft
    End Sub

    ''' <summary>
    ''' Returns False as soon as another item's text equals the title exactly. The comparison is
    ''' case-sensitive, so "Notes" and "notes" are both allowed.
    ''' </summary>
    Private Function ValidateWindowTitleItemInList(ByVal WindowTitle As String, ByVal ListItemIndexToSkip As Integer) As Boolean
        ValidateWindowTitleItemInList = True
        For Each ListViewItem As ListViewItem In lvwItem.Items
            If Not (ListItemIndexToSkip = ListViewItem.Index) Then
                If ListViewItem.Text = WindowTitle Then ValidateWindowTitleItemInList = False
                If ValidateWindowTitleItemInList = False Then Exit For
            End If
        Next ListViewItem
    End Function

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        frmHelp.ShowDialog()
    End Sub
End Class
