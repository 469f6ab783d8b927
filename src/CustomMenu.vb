''' <summary>
''' Builds a main menu bar with a file menu and an edit menu, and turns each item's click into its
''' own event that a form can handle. The constructor adds the items once and wires every clickable
''' item, the top-level ones included, to one shared handler. That handler finds the clicked item by
''' its caption text and raises the matching event. So each caption and its Case label in the
''' handler must stay identical.
''' </summary>
Public Class CustomMenu
    Inherits MainMenu

    ''' <summary>
    ''' Same shape as System.EventHandler; each event below is raised with the sender and arguments
    ''' of the original menu click, passed on unchanged.
    ''' </summary>
    Delegate Sub ClickEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Subscribers receive the clicked MenuItem as sender; raising an event that has no subscriber
    ''' does nothing.
    ''' </summary>
    Public Event FileSave_Click As ClickEventHandler
    Public Event FileQuit_Click As ClickEventHandler
    Public Event Edit_Click As ClickEventHandler
    Public Event FileOverSave_Click As ClickEventHandler
    Public Event EditCut_Click As ClickEventHandler
    Public Event EditCopy_Click As ClickEventHandler
    Public Event EditPaste_Click As ClickEventHandler
    Public Event FileClose_Click As ClickEventHandler
    Public Event EditDelete_Click As ClickEventHandler
    Public Event FileNew_Click As ClickEventHandler
    Public Event File_Click As ClickEventHandler
    Public Event FileOpen_Click As ClickEventHandler

    Public Sub New()
        ' Items are built during construction, so a new instance is fully populated without any
        ' further call.
        Me.SetInitialMenuItem()
    End Sub

    Private Sub SetInitialMenuItem()

        ' The caption given to Add is the exact text Menu_Click compares against later; the
        ' ampersand marks the access-key letter and is part of the compared text.
        Dim TopFileMenu As System.Windows.Forms.MenuItem = Me.MenuItems.Add("ファイル(&F)", _
                                                New System.EventHandler(AddressOf Menu_Click))

            Dim fileMenuSubItem As System.Windows.Forms.MenuItem

            fileMenuSubItem = TopFileMenu.MenuItems.Add("新規作成(&N)", _
                              New System.EventHandler(AddressOf Menu_Click))
            fileMenuSubItem.Shortcut = System.Windows.Forms.Shortcut.CtrlN

            fileMenuSubItem = TopFileMenu.MenuItems.Add("開く(&O)...", _
                              New System.EventHandler(AddressOf Menu_Click))
            fileMenuSubItem.Shortcut = System.Windows.Forms.Shortcut.CtrlO

            TopFileMenu.MenuItems.Add("閉じる(&C)", _
                              New System.EventHandler(AddressOf Menu_Click))

            ' A caption of a single hyphen makes a separator line; no handler is attached, so
            ' separators never reach Menu_Click.
            TopFileMenu.MenuItems.Add("-")

            fileMenuSubItem = TopFileMenu.MenuItems.Add("上書き保存(&S)...", _
                         New System.EventHandler(AddressOf Menu_Click))
            fileMenuSubItem.Shortcut = System.Windows.Forms.Shortcut.CtrlS

            TopFileMenu.MenuItems.Add("名前を付けて保存(&A)...", _
                              New System.EventHandler(AddressOf Menu_Click))

            TopFileMenu.MenuItems.Add("-")

            TopFileMenu.MenuItems.Add("終了(&X)", _
                                       New System.EventHandler(AddressOf Menu_Click))

        Dim TopEditMenu As System.Windows.Forms.MenuItem = Me.MenuItems.Add("編集(&E)", _
                                                New System.EventHandler(AddressOf Menu_Click))

            Dim editMenuSubItem As System.Windows.Forms.MenuItem

            editMenuSubItem = TopEditMenu.MenuItems.Add("切り取り(&T)", _
                                        New System.EventHandler(AddressOf Menu_Click))
            editMenuSubItem.Shortcut = System.Windows.Forms.Shortcut.CtrlX

            editMenuSubItem = TopEditMenu.MenuItems.Add("コピー(&C)", _
                                        New System.EventHandler(AddressOf Menu_Click))
            editMenuSubItem.Shortcut = System.Windows.Forms.Shortcut.CtrlC

            editMenuSubItem = TopEditMenu.MenuItems.Add("貼り付け(&P)", _
                                        New System.EventHandler(AddressOf Menu_Click))
            editMenuSubItem.Shortcut = System.Windows.Forms.Shortcut.CtrlV


            TopEditMenu.MenuItems.Add("-")

            TopEditMenu.MenuItems.Add("削除(&D)", _
                                        New System.EventHandler(AddressOf Menu_Click))

    End Sub

    ''' <summary>
    ''' Shared Click handler for every item added in SetInitialMenuItem.
    ''' </summary>
    Private Sub Menu_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The cast throws if this handler is ever attached to something other than a MenuItem.
        Dim clickedItem As System.Windows.Forms.MenuItem = CType(sender, System.Windows.Forms.MenuItem)

        ' Dispatch is by exact caption match, including ampersand and ellipsis; for example,
        ' clicking the item added as 開く(&O)... raises FileOpen_Click. If a caption is changed in
        ' only one of the two places, that item falls through to Case Else.
        Select Case clickedItem.Text

            Case "ファイル(&F)"
                RaiseEvent File_Click(sender, e)
            Case "新規作成(&N)"
                RaiseEvent FileNew_Click(sender, e)
            Case "開く(&O)..."
                RaiseEvent FileOpen_Click(sender, e)
            Case "閉じる(&C)"
                RaiseEvent FileClose_Click(sender, e)
            Case "上書き保存(&S)..."
                RaiseEvent FileOverSave_Click(sender, e)
            Case "名前を付けて保存(&A)..."
                RaiseEvent FileSave_Click(sender, e)
            Case "終了(&X)"
                RaiseEvent FileQuit_Click(sender, e)
            Case "編集(&E)"
                RaiseEvent Edit_Click(sender, e)
            Case "切り取り(&T)"
                RaiseEvent EditCut_Click(sender, e)
            Case "コピー(&C)"
                RaiseEvent EditCopy_Click(sender, e)
            Case "貼り付け(&P)"
                RaiseEvent EditPaste_Click(sender, e)
            Case "削除(&D)"
                RaiseEvent EditDelete_Click(sender, e)
            ' Captions that match no case raise no event and are silently ignored.
            Case Else
        End Select
    End Sub


End Class
