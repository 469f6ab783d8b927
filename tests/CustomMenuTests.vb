''' <summary>
''' Checks CustomMenu's structure and event routing by flattening its menu bar into a list,
''' comparing captions and shortcuts, then clicking each item and recording which events fire.
''' Handlers are attached by reflection to every event of the ClickEventHandler type, so the
''' expected list also serves as the map from item to event.
''' </summary>
Public Class CustomMenuTests

    ' Every item of the menu bar in order: each top-level menu, then the items it holds.
    Private Shared Function AllItems(menu As CustomMenu.CustomMenu) As List(Of MenuItem)
        ' Flattens exactly two levels, a top menu followed by its direct children, so items nested
        ' any deeper would not appear in the list.
        Return menu.MenuItems.Cast(Of MenuItem)().SelectMany(
            Function(top) {top}.Concat(top.MenuItems.Cast(Of MenuItem)())).ToList()
    End Function

    <Fact>
    Public Sub MenuBarHoldsFileAndEditWithTheirShortcuts()
        Dim menu As New CustomMenu.CustomMenu()
        Assert.Equal({"ファイル(&F) None", "  新規作成(&N) CtrlN", "  開く(&O)... CtrlO", "  閉じる(&C) None",
                      "  - None", "  上書き保存(&S)... CtrlS", "  名前を付けて保存(&A)... None", "  - None",
                      "  終了(&X) None", "編集(&E) None", "  切り取り(&T) CtrlX", "  コピー(&C) CtrlC",
                      "  貼り付け(&P) CtrlV", "  - None", "  削除(&D) None"},
                     AllItems(menu).Select(Function(item) If(item.Parent Is menu, "", "  ") & item.Text & " " & item.Shortcut.ToString()))
    End Sub

    <Fact>
    Public Sub EachItemRaisesExactlyItsOwnEvent()
        Dim menu As New CustomMenu.CustomMenu()
        Dim raised As New List(Of String)
        ' Hooking every ClickEventHandler event, not just the expected ones, means an event raised
        ' by the wrong item also shows up in got.
        For Each ev In menu.GetType().GetEvents().Where(Function(e) e.EventHandlerType Is GetType(CustomMenu.CustomMenu.ClickEventHandler))
            Dim name = ev.Name
            ev.AddEventHandler(menu, New CustomMenu.CustomMenu.ClickEventHandler(Sub(sender, e) raised.Add(name)))
        Next
        Dim items = AllItems(menu)
        Dim got As New List(Of String)
        For Each item In items
            raised.Clear()
            item.PerformClick()
            ' Joining with commas keeps a click that raises two events visible as a single entry.
            ' A separator raises none and yields "".
            got.Add(String.Join(",", raised))
        Next
        Assert.Equal({"File_Click", "FileNew_Click", "FileOpen_Click", "FileClose_Click", "", "FileOverSave_Click",
                      "FileSave_Click", "", "FileQuit_Click", "Edit_Click", "EditCut_Click", "EditCopy_Click",
                      "EditPaste_Click", "", "EditDelete_Click"}, got)

        ' A caption changed by a caller no longer matches, so it raises nothing.
        raised.Clear()
        ' items(1) is the first entry under the File menu. Changing its Text shows the test
        ' expects dispatch to depend on the caption.
        items(1).Text = "新規(&N)"
        items(1).PerformClick()
        Assert.Empty(raised)
    End Sub

End Class
