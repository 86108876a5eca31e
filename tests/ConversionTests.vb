Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports pelnodexModCommon.modCommon
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Each test runs frmConversion as the program does, against the database that start-db.sh starts.
Public Class ConversionTests
    Implements IDisposable

    Private Shared ReadOnly LocalDB As String = ConfigurationManager.AppSettings("LocalDB")
    Private ReadOnly form As New frmConversion
    ' Every message box is closed as it comes up; this is the last one's text.
    Private shown As String
    ''' <summary>
    ''' A WinForms timer ticks through the UI thread's message loop, which keeps running inside the
    ''' modal loop of MessageBox.Show. Each box the form raises is therefore found and closed within
    ''' about 100 ms, and the test goes on without a user.
    ''' </summary>
    Private WithEvents boxCloser As New Timer With {.Interval = 100, .Enabled = True}

    Shared Sub New()
        ' An error in a handler fails its test instead of waiting in an error dialog.
        Application.SetUnhandledExceptionMode(UnhandledExceptionMode.ThrowException)
    End Sub

    Public Sub New()
        ' Every test starts from the same rows. V00010009 lies before the listed range. V00020004
        ' has another vl_gubun and V00020005 an empty conversion, so neither is listed. V00020002
        ' is recorded as applied twice for this clinic, with a lowercase v, yet must show once as
        ' applied. V00020001 is recorded only for another clinic and stays unapplied. V00020003
        ' runs two statements in one conversion.
        MySqlHelper.ExecuteNonQuery(LocalDB, "
            DELETE FROM cpm.versionlist; DELETE FROM cpm.versionlist_test; DELETE FROM cpm.proupdate;
            DELETE FROM client_setup; DELETE FROM clinic;
            CREATE TABLE IF NOT EXISTS conv_log (n INT AUTO_INCREMENT PRIMARY KEY, v VARCHAR(20));
            TRUNCATE conv_log;
            INSERT INTO clinic VALUES ('12345678', '테스트의원');
            INSERT INTO cpm.versionlist VALUES
                ('V00010009', '001', '이전 버전', '2025-12-01 10:00:00', 'INSERT INTO conv_log (v) VALUES (''V00010009'')'),
                ('V00020001', '001', @note, '2026-01-02 03:04:05', 'INSERT INTO conv_log (v) VALUES (''V00020001'')'),
                ('V00020002', '001', '적용된 버전', '2026-02-01 00:00:00', 'INSERT INTO conv_log (v) VALUES (''V00020002'')'),
                ('V00020003', '001', '셋째', '2026-03-01 00:00:00',
                 'INSERT INTO conv_log (v) VALUES (''V00020003a''); INSERT INTO conv_log (v) VALUES (''V00020003b'')'),
                ('V00020004', '002', '다른 구분', '2026-03-02 00:00:00', 'SELECT 1'),
                ('V00020005', '001', '변환 없음', '2026-03-03 00:00:00', '');
            INSERT INTO cpm.versionlist_test VALUES ('V00029999', '001', '시험', '2026-04-01 00:00:00', 'SELECT 1');
            INSERT INTO cpm.proupdate VALUES ('12345678', 'v00020002', '2026-02-03 04:05:06'),
                ('12345678', 'v00020002', '2026-02-03 04:05:06'), ('99999999', 'V00020001', NOW());",
            New MySqlParameter("@note", String.Join(" ", Enumerable.Repeat("진료비 계산 방식이 바뀝니다.", 12))))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        boxCloser.Dispose()
        ' A form that a test has already closed, as the exit and unreachable-server tests do, is
        ' disposed and is not closed again.
        If Not form.IsDisposed Then form.Close()
    End Sub

    Private Sub boxCloser_Tick(sender As Object, e As EventArgs) Handles boxCloser.Tick
        Dim box = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
        If box Is Nothing Then Exit Sub
        ' Mono's message box is a Form of the internal type MessageBoxForm, and its text is read
        ' from the private field msgbox_text through reflection.
        shown = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
        box.Close()
    End Sub

    Private Sub Open()
        form.Show()
        ' Under the test host, the program's folder is the tests' own.
        BasePath = AppDomain.CurrentDomain.BaseDirectory
        ' DoEvents lets the messages queued by Show be handled before the test reads the sheet or
        ' clicks.
        Application.DoEvents()
    End Sub

    Private Shared Function Query(sql As String) As String()
        ' Only the first column of each row is returned, as a string; a NULL gives an empty string
        ' through the concatenation.
        Return MySqlHelper.ExecuteDataset(LocalDB, sql).Tables(0).Rows.Cast(Of DataRow).Select(Function(dr) CStr(dr(0) & "")).ToArray()
    End Function

    ' Each listed row as version|ticked|red|date|변환일시.
    Private Function Listed() As String()
        Dim sheet = form.sprConversion.Sheets(0)
        ' Column 0 holds the tick, column 1 the version and its colour, column 3 the version's
        ' date and column 4 when it was applied. A tick reads True only where the cell's value
        ' equals True.
        Return Enumerable.Range(0, sheet.RowCount).Select(Function(r) CStr(sheet.Cells(r, 1).Value & "|" & (sheet.Cells(r, 0).Value = True) & "|" &
            (sheet.Cells(r, 1).ForeColor = Color.Red) & "|" & sheet.Cells(r, 3).Value & "|" & sheet.Cells(r, 4).Value)).ToArray()
    End Function

    Private Function Listed(part As Integer) As String()
        ' Part 0 is the version, 1 the tick, 2 the red flag, 3 the date and 4 the applied time.
        Return Listed().Select(Function(l) l.Split("|"c)(part)).ToArray()
    End Function

    ' Presses the mouse button on a cell of the sheet's grid, moves to another and releases it there, as a user
    ' does; row -1 is the column header.
    Private Sub Drag(button As MouseButtons, row As Integer, column As Integer, toRow As Integer, toColumn As Integer)
        Dim at = Function(r As Integer, c As Integer)
                     Dim cell = Grid().GetCellDisplayRectangle(c, r, False)
                     ' Each point is the centre of the cell's display rectangle, which
                     ' GetCellDisplayRectangle also gives for header row -1.
                     Return New MouseEventArgs(button, 1, cell.X + cell.Width \ 2, cell.Y + cell.Height \ 2, 0)
                 End Function
        For Each e In {("OnMouseDown", at(row, column)), ("OnMouseMove", at(toRow, toColumn)), ("OnMouseUp", at(toRow, toColumn)), ("OnMouseClick", at(toRow, toColumn))}
            ' The protected On methods are called through reflection, so SheetGrid's OnMouseDown
            ' override runs and the grid raises the events that FpSpread handles. Down records the
            ' pressed cell, and move drags the block. The click ticks or presses only when it
            ' lands on the pressed cell.
            GetType(Control).GetMethod(e.Item1, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Grid(), {e.Item2})
        Next
    End Sub

    Private Sub Click(row As Integer, column As Integer, Optional button As MouseButtons = MouseButtons.Left)
        ' A right click reaches no Grid_MouseDown, since SheetGrid passes only the left button on,
        ' so pressed keeps the cell of the last left press.
        Drag(button, row, column, row, column)
    End Sub

    Private Function Grid() As DataGridView
        ' The FpSpread stub's only child control is its grid, added in its constructor.
        Return form.sprConversion.Controls(0)
    End Function

    <Fact>
    Public Sub ListsVersionsFromV00020001_UnappliedOnesRedAndTicked()
        Open()
        ' V00020001 has no applied time, since its only record belongs to another clinic, while
        ' V00020002 shows the time of its own record.
        Assert.Equal({"V00020001|True|True|2026-01-02 03:04:05|",
                      "V00020002|False|False|2026-02-01 00:00:00|2026-02-03 04:05:06",
                      "V00020003|True|True|2026-03-01 00:00:00|"}, Listed())
        ' The long note is wrapped onto more lines than a short one.
        Assert.True(form.sprConversion.Sheets(0).Rows(0).Height > form.sprConversion.Sheets(0).Rows(2).Height)
    End Sub

    <Fact>
    Public Sub Setting0002_148_Y_ReadsTheTestTable()
        ' Only the first letter of the setting is compared, so Yes counts as Y.
        MySqlHelper.ExecuteNonQuery(LocalDB, "INSERT INTO client_setup VALUES ('0002', '148', 'Yes')")
        Open()
        Assert.Equal({"V00029999|True|True|2026-04-01 00:00:00|"}, Listed())
    End Sub

    ' Points the setting ServerDB elsewhere in the settings that Mono has read for the program.
    Private Shared Sub SetServerDB(value As String)
        Const Hidden = BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.Instance
        ' The configuration read is kept in ConfigurationManager's private static field
        ' configSystem. Changing the value there makes the next AppSettings read see it, and the
        ' file is not saved.
        Dim system = GetType(ConfigurationManager).GetField("configSystem", Hidden).GetValue(Nothing)
        Dim config As Configuration = system.GetType().GetProperty("Configuration", Hidden).GetValue(system)
        config.AppSettings.Settings("ServerDB").Value = value
    End Sub

    <Fact>
    Public Sub UnreachableServer_SaysSoAndCloses()
        Dim server = ConfigurationManager.AppSettings("ServerDB")
        ' With the port in the setting replaced by 1, the connection fails. The original string is
        ' put back in Finally so the later tests reach the server again.
        SetServerDB(server.Replace("PORT=3108", "PORT=1"))
        Try
            Open()
            Assert.Equal("서버연결에 실패했습니다.", shown)
            Assert.True(form.IsDisposed)
        Finally
            SetServerDB(server)
        End Try
    End Sub

    <Fact>
    Public Sub ShowAllVersions_ListsTheOlderOnesUntilUnticked()
        Open()
        ' Ticking chkAll reloads the list at once, with no press of btnSeek.
        form.chkAll.Checked = True
        Assert.Equal({"V00010009", "V00020001", "V00020002", "V00020003"}, Listed(0))
        form.chkAll.Checked = False
        Assert.Equal({"V00020001", "V00020002", "V00020003"}, Listed(0))
    End Sub

    <Fact>
    Public Sub Refresh_ShowsNewVersionsOnce()
        Open()
        ' The new row is written after the form has listed the others, so only btnSeek can bring
        ' it in; the expected list has it once, last.
        MySqlHelper.ExecuteNonQuery(LocalDB, "INSERT INTO cpm.versionlist VALUES ('V00020006', '001', '새 버전', NOW(), 'SELECT 1')")
        form.btnSeek.PerformClick()
        Assert.Equal({"V00020001", "V00020002", "V00020003", "V00020006"}, Listed(0))
    End Sub

    <Fact>
    Public Sub Convert_RunsTheTickedVersionsInSheetOrderAndShowsThemApplied()
        Open()
        form.btnConversion.PerformClick()
        ' V00020002 is unticked and so is not run. V00020003's two statements run in their written
        ' order, after V00020001's.
        Assert.Equal({"V00020001", "V00020003a", "V00020003b"}, Query("SELECT v FROM conv_log ORDER BY n"))
        ' After converting, every row is unticked and not red, and column 4 holds a date and time.
        Assert.All(Listed(), Sub(l) Assert.Matches("^V\d+\|False\|False\|[-\d: ]+\|\d{4}-\d\d-\d\d \d\d:\d\d:\d\d$", l))
    End Sub

    <Fact>
    Public Sub NothingTicked_ConvertsNothing()
        Open()
        ' The header click clears every tick first, as the header-click test shows, so nothing is
        ' ticked when btnConversion is pressed.
        Click(-1, 0)
        form.btnConversion.PerformClick()
        Assert.Equal("변환할 버전을 선택해주세요.", shown)
        Assert.Empty(Query("SELECT v FROM conv_log"))
    End Sub

    <Fact>
    Public Sub ConvButton_ConvertsThatVersionAlone()
        Open()
        ' Row 2 is V00020003 and column 5 its button. A click there converts that version alone,
        ' although other rows are ticked too.
        Click(2, 5)
        Assert.Equal("V00020003 버전으로 변환했습니다.", shown)
        Assert.Equal({"V00020003a", "V00020003b"}, Query("SELECT v FROM conv_log ORDER BY n"))
        Assert.Equal({"12345678"}, Query("SELECT p_yoyangkiho FROM cpm.proupdate WHERE p_etc1 = 'V00020003'"))
    End Sub

    <Fact>
    Public Sub FailedConversion_RecordsNothingAndSaysWhy()
        ' The failing statement throws before the proupdate INSERT runs, so nothing is recorded,
        ' and the message carries the server's error text after its fixed opening.
        MySqlHelper.ExecuteNonQuery(LocalDB, "UPDATE cpm.versionlist SET vl_conversion = 'INSERT INTO no_such_table VALUES (1)' WHERE vl_version = 'V00020003'")
        Open()
        Click(2, 5)
        Assert.StartsWith("V00020003 버전 변환에 실패했습니다.", shown)
        Assert.Empty(Query("SELECT p_etc1 FROM cpm.proupdate WHERE p_etc1 = 'V00020003'"))
    End Sub

    <Fact>
    Public Sub HeaderClick_ClearsThenTicksEveryRow()
        Open()
        ' Row -1 is the header, so the stub ticks no cell itself. The form acts on the CellClick
        ' whose ColumnHeader is True.
        Click(-1, 0)
        Assert.Equal({"False", "False", "False"}, Listed(1))
        Click(-1, 0)
        Assert.Equal({"True", "True", "True"}, Listed(1))
    End Sub

    <Fact>
    Public Sub Menu_SetsTheDraggedBlockElseTheActiveRow()
        Open()
        ' The drag from row 0 to row 1 in column 0 selects both cells. The right click that
        ' follows leaves that block selected, because SheetGrid ignores right presses.
        Drag(MouseButtons.Left, 0, 0, 1, 0)
        Click(1, 1, MouseButtons.Right)
        Assert.True(form.ctms.Visible)
        form.선택취소ToolStripMenuItem.PerformClick()
        Assert.Equal({"False", "False", "True"}, Listed(1))
        ' A left click on one cell replaces the block, so the menu then acts on the active row 1
        ' alone.
        Click(1, 1)
        form.선택ToolStripMenuItem.PerformClick()
        Assert.Equal({"False", "True", "True"}, Listed(1))
    End Sub

    <Fact>
    Public Sub Exit_ClosesTheFormAndTheLocalConnection()
        Open()
        ' The connection is taken before the exit, so its state can still be checked after the
        ' form is gone.
        Dim con = myCon
        form.btnExit.PerformClick()
        Assert.True(form.IsDisposed)
        Assert.Equal(ConnectionState.Closed, con.State)
    End Sub

End Class
