Imports System.IO
Imports System.Text

''' <summary>
''' The program's jobs that need no database, through MainForm and the dialogs it opens.
''' </summary>
Public Class MainFormTests
    Inherits ProgramTest

    <Fact>
    Public Sub QuitSavesTheLayoutAndTheNextStartRestoresIt()
        ' ShowMain starts in the folder ProgramTest made for this run, so Config.xml is written
        ' and read there only.
        Dim f As MainForm = ShowMain()
        Assert.True(f.pnlLists.Visible)
        f.Size = New Size(900, 650)
        f.tsmiViewObjects.PerformClick()
        f.tsmiQuit.PerformClick()
        ' Lets the closing from Quit finish and write Config.xml before the file is checked.
        Application.DoEvents()
        Assert.True(IO.File.Exists("Config.xml"))

        ' A second MainForm in the same folder stands for the next start and reads the layout the
        ' first one saved.
        Dim g As MainForm = ShowMain()
        Assert.Equal(New Size(900, 650), g.Size)
        Assert.True(g.tsmiViewObjects.Checked)
        Assert.True(g.pnlObjects.Visible)
    End Sub

    <Fact>
    Public Sub ALayoutSavedWithBothListsHiddenLeavesThemRoomAtTheNextStart()
        Dim f As MainForm = ShowMain()
        f.tsmiViewObjects.PerformClick()
        f.pnlObjects.Width = 150
        f.tsmiViewStoreds.PerformClick()
        ' Once the stored list is hidden too, both lists are gone and the object panel takes the
        ' whole area.
        Assert.Equal(DockStyle.Fill, f.pnlObjects.Dock)
        f.tsmiQuit.PerformClick()

        Dim g As MainForm = ShowMain()
        g.tsmiViewStoreds.PerformClick()
        Application.DoEvents()
        ' Showing a list again puts the object panel back at the left, at the 150 width saved
        ' before it filled, and the list gets room beside it.
        Assert.Equal(DockStyle.Left, g.pnlObjects.Dock)
        Assert.Equal(150, g.pnlObjects.Width)
        Assert.True(g.slgList1.Width > 0)
    End Sub

    <Fact>
    Public Sub ViewMenuShowsAndHidesThePanes()
        Dim f As MainForm = ShowMain()
        Assert.True(f.slgList1.Visible)
        Assert.False(f.slgList2.Visible)
        ' The view list starts hidden; showing it alone makes it fill the list area.
        f.tsmiViewViews.PerformClick()
        Assert.True(f.slgList2.Visible)
        Assert.Equal(DockStyle.Fill, f.slgList2.Dock)
        f.tsmiViewStoreds.PerformClick()
        Assert.False(f.slgList1.Visible)
        f.tsmiViewViews.PerformClick()
        ' With both lists and the object tree hidden, the whole list pane goes.
        Assert.False(f.pnlStoredView.Visible)
        Assert.False(f.pnlLists.Visible)
        ' Showing the object tree brings the pane back, with the tree filling it because both
        ' lists are still hidden.
        f.tsmiViewObjects.PerformClick()
        Assert.True(f.pnlLists.Visible)
        Assert.Equal(DockStyle.Fill, f.pnlObjects.Dock)
    End Sub

    <Fact>
    Public Sub ConnectionSettingsAreSavedRenamedAndDeleted()
        Dim f As MainForm = ShowMain()
        Dim saved As String = Nothing, stored As String = Nothing
        Dim afterDuplicate, afterRename, afterDelete As String()
        Dim names As Func(Of String()) = Function() SettingConnectForm.SettingList.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Name"))).ToArray()
        ' The first action drives the settings dialog; each message box it opens while running is
        ' answered in turn by the three OK presses: the missing-name error, the duplicate-name
        ' error and the delete confirmation.
        Dim m As Modal = Modal.Answer(
            Sub(dlg)
                Dim d As SettingConnectForm = DirectCast(dlg, SettingConnectForm)
                d.txtSettingName.Text = ""
                ' Saving with an empty name gives the first message and adds no entry.
                d.btnSave.PerformClick()
                d.txtSettingName.Text = "test1"
                d.txtConnectString.Text = "Data Source=127.0.0.1;Initial Catalog=dbadmin_test;User ID=dbadmin;Password=secret"
                ' Leave raises Validated on the string field, so the dialog reads the typed
                ' connection string.
                Leave(d.txtConnectString)
                ' Tabbing on, and back through the shown string, which leaves the credentials out.
                Leave(d.txtDataSource)
                Leave(d.txtConnectString)
                d.btnSave.PerformClick()
                saved = names()(0)
                ' The saved entry's Data column is turned back into a connection string, so the
                ' check below can show that server, catalog, user and password all came through.
                stored = SettingConnectForm.GetConnect(CStr(SettingConnectForm.SettingList.Rows(0)("Data")))
                d.btnNew.PerformClick()
                d.txtSettingName.Text = "test2"
                d.btnSave.PerformClick()
                ' Selects test2 and renames it to test1, which is refused as a duplicate and
                ' leaves both names as they were.
                d.lstList.SelectedIndex = 1
                d.btnNameChange.PerformClick()
                d.txtSettingName.Text = "test1"
                d.btnSave.PerformClick()
                afterDuplicate = names()
                d.txtSettingName.Text = "test3"
                d.btnSave.PerformClick()
                afterRename = names()
                ' Deletes the selected test3 after the confirmation, leaving only test1.
                d.btnDelete.PerformClick()
                afterDelete = names()
                d.btnClose.PerformClick()
            End Sub,
            Modal.Press(DialogResult.OK), Modal.Press(DialogResult.OK), Modal.Press(DialogResult.OK))
        ' The dialog opens modally, so this call returns only after the actions above have closed
        ' it.
        f.tsmiSettingConnect.PerformClick()

        ' Done throws if any queued action failed, so an error inside the dialog shows up here.
        Assert.True(m.Done)
        Assert.Equal("test1", saved)
        Dim b As New SqlClient.SqlConnectionStringBuilder(stored)
        Assert.Equal({"127.0.0.1", "dbadmin_test", "dbadmin", "secret"}, {b.DataSource, b.InitialCatalog, b.UserID, b.Password})
        Assert.Equal({"test1", "test2"}, afterDuplicate)
        Assert.Equal({"test1", "test3"}, afterRename)
        Assert.Equal({"test1"}, afterDelete)
        Assert.Equal({"設定名は必須です。", "設定名が重複しています。" & vbCrLf & "変更してください。", "設定'test3'を一覧から削除します。"}, m.Messages.ToArray())
        Using ini As New DbOpt.IniXml
            ' The settings table persisted in Config.xml holds one row, matching the list after
            ' the delete.
            Assert.Equal(1, DirectCast(ini.ReadObject("Connect", "Settings", GetType(DataTable)), DataTable).Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub EditorsAreNumberedSearchedSavedAndUndone()
        Dim f As MainForm = ShowMain()
        f.tsmiFileNew.PerformClick()
        f.tsmiFileOpen.PerformClick()
        ' Both menu items open a new editor, and each new one takes the next number.
        Assert.Equal({"新規1.sql", "新規2.sql"}, f.MdiChildren.Select(Function(c) c.Text).ToArray())

        Dim ed As SqlTextForm = DirectCast(f.MdiChildren(0), SqlTextForm)
        ed.SqlText = "select a" & vbLf & "select b"
        ed.rtbSQL.Select(0, 0)
        ed.FindNext("select")
        Assert.Equal(0, ed.rtbSQL.SelectionStart)
        Key(ed.rtbSQL, Keys.F3)
        ' "select a" is 8 characters plus the line feed, so the second "select" starts at 9; F3
        ' moves there, and Shift+F3 goes back to 0.
        Assert.Equal(9, ed.rtbSQL.SelectionStart)
        Key(ed.rtbSQL, Keys.F3 Or Keys.Shift)
        Assert.Equal(0, ed.rtbSQL.SelectionStart)
        Dim m As Modal = Modal.Answer(Modal.Press(DialogResult.OK))
        ' A search with no match opens one message box, answered by the OK press.
        ed.FindNext("zzz")
        Assert.Equal({"見つかりませんでした。"}, m.Messages.ToArray())

        Dim fname As String = Path.Combine(_dir, "a.sql")
        Variable.SavePath = Path.GetTempPath()
        m = Modal.Answer(Modal.ChooseFile(fname))
        ed.tsmiFileSaveAsName.PerformClick()
        Dim sjis As Encoding = Encoding.GetEncoding("shift_jis")
        Assert.Equal("a.sql", ed.Text)
        ' Save As moves the save folder to wherever the file was chosen.
        Assert.Equal(_dir, Variable.SavePath)
        Assert.Equal(ed.SqlText, IO.File.ReadAllText(fname, sjis))
        ' Another editor saved in another folder: each overwrites its own file, and a failed write
        ' says so.
        Dim other As String = Directory.CreateDirectory(Path.Combine(_dir, "other")).FullName
        Dim second As SqlTextForm = DirectCast(f.MdiChildren(1), SqlTextForm)
        m = Modal.Answer(Modal.ChooseFile(Path.Combine(other, "b.sql")))
        second.tsmiFileSaveAsName.PerformClick()
        ' Removing the folder makes the next overwrite of b.sql fail, which gives exactly one
        ' message.
        Directory.Delete(other, True)
        m = Modal.Answer(Modal.Press(DialogResult.OK))
        second.tsmiFileOverwrite.PerformClick()
        Assert.Single(m.Messages)
        ' Save As into the removed folder fails too, with one message answered by the OK press.
        m = Modal.Answer(Modal.ChooseFile(Path.Combine(other, "c.sql")), Modal.Press(DialogResult.OK))
        second.tsmiFileSaveAsName.PerformClick()
        Assert.Single(m.Messages)
        ed.SqlText = "select '表示'"
        ed.tsmiFileOverwrite.PerformClick()
        ' The first editor still overwrites its own a.sql, whatever happened to the second
        ' editor's saves, writing exactly the Shift-JIS bytes.
        Assert.Equal(sjis.GetBytes("select '表示'"), IO.File.ReadAllBytes(fname))

        ' The Edit menu items act on the active control, so the editor box is made active first.
        ed.ActiveControl = ed.rtbSQL
        ed.SqlText = "select 2"
        ed.tsmiUndo.PerformClick()
        Assert.Equal("select '表示'", ed.SqlText)
        ' A second Undo does not bring back any older text.
        ed.tsmiUndo.PerformClick()
        Assert.Equal("select '表示'", ed.SqlText)
        ed.tsmiSelectAll.PerformClick()
        ed.tsmiCut.PerformClick()
        Assert.Equal("", ed.SqlText)
        ' Cut empties the editor and puts the whole text on the clipboard, and Paste puts it back.
        Assert.Equal("select '表示'", Clipboard.GetText())
        ed.tsmiPaste.PerformClick()
        Assert.Equal("select '表示'", ed.SqlText)

        ' More lines than the editor shows, the caret at the end: the scrolled view is painted and
        ' coloured, and the program goes on.
        Dim longText As String = String.Join(vbLf, Enumerable.Repeat("select * from t where a = 'x' -- n", 60))
        ' Sixty lines are more than the editor shows, so moving the caret to the end scrolls the
        ' view before the paint.
        ed.SqlText = longText
        ed.rtbSQL.Select(longText.Length, 0)
        ed.rtbSQL.ScrollToCaret()
        Application.DoEvents()
        Assert.Equal(longText, ed.SqlText)

        f.CloseAllToolStripMenuItem.PerformClick()
        ' Close All leaves no editor open.
        Assert.Empty(f.MdiChildren)
    End Sub

    <Fact>
    Public Sub AShortcutActsOnTheActiveEditorNotTheFirstOpened()
        Dim f As MainForm = ShowMain()
        f.tsmiFileNew.PerformClick()
        f.tsmiFileNew.PerformClick()
        Dim first As SqlTextForm = DirectCast(f.MdiChildren(0), SqlTextForm)
        Dim second As SqlTextForm = DirectCast(f.MdiChildren(1), SqlTextForm)
        Assert.Same(second, f.ActiveMdiChild)
        second.rtbSQL.Focus()
        Application.DoEvents()
        ' Ctrl+R as the X server delivers it, with the pointer over the second editor, handled by a
        ' message loop like the program's (DoEvents hands no key to a shortcut).
        Dim p As Point = second.rtbSQL.PointToScreen(New Point(20, 20))
        Dim context As New ApplicationContext
        ' The wait gives up after five seconds, so a key that never arrives fails the check
        ' instead of hanging.
        Dim limit As Date = Now.AddSeconds(5)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' The loop ends as soon as either editor's bottom panel appears or
                               ' the time runs out.
                               If first.pnlBottom.Visible OrElse second.pnlBottom.Visible OrElse Now > limit Then context.ExitThread()
                           End Sub
        t.Start()
        Diagnostics.Process.Start("xdotool", String.Format("mousemove {0} {1} key ctrl+r", p.X, p.Y))
        ' Application.Run processes messages the way the program's own loop does, so the key
        ' reaches the menu shortcut.
        Application.Run(context)
        t.Stop()
        Assert.False(first.pnlBottom.Visible)
        ' Only the second editor, which was active and under the pointer, shows its bottom panel.
        Assert.True(second.pnlBottom.Visible)
    End Sub

    <Fact>
    Public Sub FontChangeReachesEveryOpenEditorAndIsSaved()
        Dim f As MainForm = ShowMain()
        f.tsmiFileNew.PerformClick()
        f.tsmiFileNew.PerformClick()
        Variable.SqlTextFont = New Font(FontFamily.GenericMonospace, 14)
        ' The font dialog is closed with its OK button, found by its text, so the font set just
        ' above is applied.
        Dim m As Modal = Modal.Answer(Sub(dlg) Modal.Find(Of Button)(dlg, Function(b) b.Text = "OK").PerformClick())
        f.tsmiFontChange.PerformClick()
        Assert.True(m.Done)
        For Each ed As SqlTextForm In f.MdiChildren
            ' Every open editor gets the new size, not just the active one.
            Assert.Equal(14, ed.rtbSQL.Font.Size)
        Next
        ' Closing the main window writes the font to Config.xml, where it is read back.
        f.Close()
        Using ini As New DbOpt.IniXml
            Assert.Equal(14, ini.ReadFont("Variable", "SqlTextFont").Size)
        End Using
    End Sub

End Class
