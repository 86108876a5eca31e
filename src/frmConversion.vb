' Lists versions from a server version table that have conversion work, shows when each was
' converted for the WKSREC(1).Yoyangno value, and runs conversions through a class loaded by
' DllReflection. Load opens the server connection svCon, then the local connection via DbConLoad,
' then fills the sheet. VersionListLoad is rerun after a conversion, on the Seek button and when
' chkAll changes. Column 0 is a checkbox column written through CellCheck by header clicks, the
' context menu, or automatically for versions with no conversion record.
Imports pelnodexModCommon.modCommon
Imports pelnodexModComSpread.modComSpread
Imports FarPoint.Win.Spread
Imports MySql.Data.MySqlClient
Public Class frmConversion

    ''' <summary>
    ''' Opened by ServerDBLoad and read by Get_ConversionDic and VersionListLoad; disposed when the
    ''' form closes.
    ''' </summary>
    Dim svCon As MySqlConnection
    ''' <summary>
    ''' Stays False until load finishes, so a chkAll change raised earlier does not query through a
    ''' connection that is not open yet.
    ''' </summary>
    Dim FormLoadChk As Boolean = False

    Private Sub frmConversion_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Closes myCon only if Ping succeeds, but disposes it either way, then clears the shared
        ' reference.
        If Not myCon Is Nothing Then
            If myCon.Ping Then myCon.Close()
            myCon.Dispose()
        End If
        myCon = Nothing
        If Not svCon Is Nothing Then svCon.Dispose()
        Me.Dispose()
    End Sub

    Private Sub frmConversion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SpreadSetCursor(Me)

        'main경로로 assign한다
        BasePath = Application.StartupPath

        ' If the server cannot be reached, the form closes before the local connection or the list
        ' is loaded.
        If Not ServerDBLoad() Then Me.Close() : Exit Sub
        Call DbConLoad(True)

        Call VersionListLoad()


        FormLoadChk = True
    End Sub

    ''' <summary>
    ''' Maps each uppercased p_etc1 version to its p_ymd as text. When two rows share a version
    ''' after uppercasing, the first row read wins. VersionListLoad also uppercases its versions so
    ''' the lookups match.
    ''' </summary>
    Private Function Get_ConversionDic() As Dictionary(Of String, String)
        Dim rtnDic As New Dictionary(Of String, String)
        Dim sql = " SELECT p_etc1, p_ymd FROM proupdate "
        sql += " WHERE p_yoyangkiho = '" & MySqlHelper.EscapeString(WKSREC(1).Yoyangno & "") & "' "
        sql += " AND IFNULL(p_etc1, '') <> '' "
        sql += " ORDER BY p_etc1 DESC "
        Dim dt As DataTable = My_SELECT(svCon, sql, "cpm")
        If dt.Rows.Count > 0 Then
            For Each dr As DataRow In dt.Rows
                Dim versionValue As String = Trim(dr("p_etc1") & "")
                If versionValue = "" Then Continue For
                Dim ymdValue As String = Nothing
                ' A null or non-date p_ymd still adds the key with Nothing, so that version counts
                ' as converted but shows a blank date.
                If Not dr.IsNull("p_ymd") AndAlso IsDate(dr("p_ymd")) Then
                    ymdValue = Format(CDate(dr("p_ymd")), "yyyy-MM-dd HH:mm:ss")
                End If
                If Not rtnDic.ContainsKey(UCase(versionValue)) Then
                    rtnDic.Add(UCase(versionValue), ymdValue)
                End If
            Next
        End If

        Return rtnDic
    End Function

    Private Sub VersionListLoad()
        ' Uses the test table when setup value 0002/148 starts with "Y".
        Dim tbl As String = IIf(Strings.Left(clientSetupRead("0002", "148"), 1) = "Y", "versionlist_test", "versionlist")
        Dim sql = ""

        'spread초기화
        With sprConversion.Sheets(0)
            ' Clears old rows so a reload does not append to the previous list.
            If .RowCount > 0 Then .RemoveRows(0, .RowCount)
            .RowCount = 0
        End With

        Dim orderList As New List(Of Date)
        Dim curDic = Get_ConversionDic()

        sql = " SELECT vl_version, vl_note, vl_date FROM " & tbl
        sql += " WHERE vl_gubun = '001' "
        If Not chkAll.Checked Then
            ' This is a string comparison, so 'V00019999' is excluded and 'V00020001' is kept.
            sql += " AND vl_version >= 'V00020001' "
        End If
        sql += " AND vl_conversion <> '' "
        sql += " ORDER BY vl_version, vl_date"
        Dim dt As DataTable = My_SELECT(svCon, sql, "cpm")

        If dt.Rows.Count > 0 Then
            With sprConversion.Sheets(0)
                .RowCount = dt.Rows.Count
                Dim r As Integer
                For Each dr As DataRow In dt.Rows

                    Dim version As String = UCase(Trim(dr("vl_version") & ""))
                    Dim versiondate As String = Trim(dr("vl_date") & "")
                    If IsDate(versiondate) Then
                        versiondate = Format(CDate(versiondate), "yyyyMMddHHmmss")
                    End If

                    Dim conversionDate As String = Nothing
                    ' A version with no proupdate record is drawn in red and pre-checked, so the
                    ' Conversion button targets it by default.
                    If Not curDic.TryGetValue(version, conversionDate) Then
                        .Cells(r, 0, r, .ColumnCount - 1).ForeColor = Color.Red : .Cells(r, 0).Value = True
                    End If

                    .Cells(r, .Columns("Conversion").Index).Value = version
                    .Cells(r, .Columns("Note").Index).Value = Trim(dr("vl_note") & "")
                    ' A valid date has already become 14 digits (yyyyMMddHHmmss), which this mask
                    ' splits into date and time. If the value is not a date, Val of the raw text
                    ' is formatted instead.
                    .Cells(r, .Columns("Date").Index).Value = Format(Val(versiondate), "0000-00-00 00:00:00")
                    .Cells(r, .Columns("변환일시").Index).Value = conversionDate
                    r += 1
                Next

                ' Fits each row's height to its content, such as long notes.
                For i As Integer = 0 To .RowCount - 1
                    .Rows(i).Height = .GetPreferredRowHeight(i)
                Next

            End With
        End If
        dt = Nothing

    End Sub

    ''' <summary>
    ''' svCon is assigned before Open, so it is non-null even when this returns False, and
    ''' FormClosed still disposes it.
    ''' </summary>
    Private Function ServerDBLoad() As Boolean
        svCon = New MySqlConnection

        svCon.ConnectionString = ConfigurationManager.AppSettings("ServerDB")

        Try
            svCon.Open()
        Catch
            Msg("서버연결에 실패했습니다.", MessageBoxButtons.OK, 1, "")
            Return False
        End Try

        Return True

    End Function

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnConversion_Click(sender As Object, e As EventArgs) Handles btnConversion.Click

        Dim versionNoList As New List(Of String)
        With sprConversion.Sheets(0)
            For r = 0 To .RowCount - 1
                ' Collects every checked row with a non-blank version, in sheet order.
                If .Cells(r, 0).Value = True Then
                    Dim version = Trim(.Cells(r, .Columns("Conversion").Index).Value)

                    If version <> "" Then versionNoList.Add(version)
                End If
            Next
        End With

        If versionNoList.Count = 0 Then
            Msg("변환할 버전을 선택해주세요.", MessageBoxButtons.OK, 1, "")
            Exit Sub
        End If

        ' The call is late-bound on the loaded object, and each version runs with False. The row
        ' button in sprConversion_ButtonClicked passes True instead.
        Dim obj = DllReflection("pelnodexVersionConversion.dll", "clsVersionConversion")
        For i As Integer = 0 To versionNoList.Count - 1
            Call obj.versionConversion(versionNoList(i), False)
        Next

        obj = Nothing


        ' Reloads the list so new conversion records clear the red marking.
        Call VersionListLoad()

    End Sub

    Private Sub sprConversion_ButtonClicked(sender As Object, e As EditorNotifyEventArgs) Handles sprConversion.ButtonClicked
        If e.Row >= 0 Then
            With sprConversion.Sheets(0)
                ' Runs the conversion for this one row, then leaves the list as it is.
                If e.Column = .Columns("Conv").Index Then
                    Dim version = Trim(.Cells(e.Row, .Columns("Conversion").Index).Value)
                    If version <> "" Then
                        Dim obj = DllReflection("pelnodexVersionConversion.dll", "clsVersionConversion")
                        Call obj.versionConversion(version, True)
                        obj = Nothing
                    End If
                End If
            End With

        End If
    End Sub

    Private Sub sprConversion_CellClick(sender As Object, e As CellClickEventArgs) Handles sprConversion.CellClick
        ' A right-click on a body cell opens the ctms menu, whose items call BlockSelect.
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso Not e.ColumnHeader Then
            ctms.Show(Cursor.Position)
        Else
            With sprConversion.Sheets(0)
                If .RowCount > 0 AndAlso e.ColumnHeader AndAlso e.Column = 0 Then
                    Dim rtnBool As Boolean = True
                    ' The header tag alternates between clicks. Starting blank, the first click
                    ' sets "1" and unchecks all rows, and the next click clears it and checks all
                    ' rows. Reloading the list does not reset the tag.
                    If Trim(.ColumnHeader.Cells(0, 0).Tag) = "1" Then
                        .ColumnHeader.Cells(0, 0).Tag = ""
                        rtnBool = True
                    Else
                        .ColumnHeader.Cells(0, 0).Tag = "1"
                        rtnBool = False
                    End If

                    ' Walks up to the last row holding data, inclusive.
                    Dim rowC = .GetLastNonEmptyRow(NonEmptyItemFlag.Data)
                    For i As Integer = 0 To rowC
                        CellCheck(i) = rtnBool
                    Next

                End If
            End With
        End If

    End Sub

    Private Sub chkAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkAll.CheckedChanged
        If FormLoadChk Then
            Call VersionListLoad()
        End If
    End Sub

    Private WriteOnly Property CellCheck(row As Integer) As Boolean
        Set(value As Boolean)
            With sprConversion.Sheets(0)
                .Cells(row, 0).Value = value
            End With
        End Set
    End Property

    ''' <summary>
    ''' If IsBlockedSpread reports a block selection, every row selected in the active column is
    ''' set; otherwise only the active row is set.
    ''' </summary>
    Private Sub BlockSelect(checked As Boolean)
        Dim spd As FpSpread = Me.sprConversion
        With spd.Sheets(0)
            If IsBlockedSpread(spd, 0) Then
                For i = 0 To .RowCount - 1
                    If .IsSelected(i, .ActiveColumnIndex) Then
                        CellCheck(i) = checked
                    End If
                Next
            Else
                CellCheck(.ActiveRowIndex) = checked
            End If

        End With
    End Sub

    Private Sub 선택ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 선택ToolStripMenuItem.Click
        BlockSelect(True)
    End Sub

    Private Sub 선택취소ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 선택취소ToolStripMenuItem.Click
        BlockSelect(False)
    End Sub

    Private Sub btnSeek_Click(sender As Object, e As EventArgs) Handles btnSeek.Click
        Call VersionListLoad()
    End Sub
End Class
