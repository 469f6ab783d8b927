' The host: a form whose Menu is a CustomMenu, writing the name of each event it raises to the console.
Module Program

    ''' <summary>
    ''' Main wires every menu event to a console line, then hands the form to the message loop.
    ''' Application.Run blocks until the form closes.
    ''' </summary>
    Sub Main()
        Dim host As New Form With {.Text = "CustomMenu"}
        Dim menu As New CustomMenu.CustomMenu()
        AddHandler menu.File_Click, Sub(sender, e) Console.WriteLine("File_Click")
        AddHandler menu.FileNew_Click, Sub(sender, e) Console.WriteLine("FileNew_Click")
        AddHandler menu.FileOpen_Click, Sub(sender, e) Console.WriteLine("FileOpen_Click")
        AddHandler menu.FileClose_Click, Sub(sender, e) Console.WriteLine("FileClose_Click")
        AddHandler menu.FileOverSave_Click, Sub(sender, e) Console.WriteLine("FileOverSave_Click")
        AddHandler menu.FileSave_Click, Sub(sender, e) Console.WriteLine("FileSave_Click")
        ' This is the only handler that does more than log: closing host ends Application.Run and
        ' with it Main.
        AddHandler menu.FileQuit_Click, Sub(sender, e)
                                            Console.WriteLine("FileQuit_Click")
                                            host.Close()
                                        End Sub
        AddHandler menu.Edit_Click, Sub(sender, e) Console.WriteLine("Edit_Click")
        AddHandler menu.EditCut_Click, Sub(sender, e) Console.WriteLine("EditCut_Click")
        AddHandler menu.EditCopy_Click, Sub(sender, e) Console.WriteLine("EditCopy_Click")
        AddHandler menu.EditPaste_Click, Sub(sender, e) Console.WriteLine("EditPaste_Click")
        AddHandler menu.EditDelete_Click, Sub(sender, e) Console.WriteLine("EditDelete_Click")
        ' The menu is attached after all handlers are wired. Clicks are delivered only once
        ' Application.Run starts the message loop.
        host.Menu = menu
        Application.Run(host)
    End Sub

End Module
