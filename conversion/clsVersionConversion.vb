Imports MySql.Data.MySqlClient
Imports pelnodexModCommon.modCommon

' Converts the clinic's local database to a version kept on the server, and records it there.
Public Class clsVersionConversion

    ' msgShow: report the finished conversion in a message, where the caller does not reload the list.
    Public Sub versionConversion(version As String, msgShow As Boolean)
        ' The server table is chosen as frmConversion chooses it.
        Dim tbl As String = IIf(Strings.Left(clientSetupRead("0002", "148"), 1) = "Y", "versionlist_test", "versionlist")
        Try
            Using svCon As New MySqlConnection(ConfigurationManager.AppSettings("ServerDB"))
                svCon.Open()
                Dim cmd As New MySqlCommand("SELECT vl_conversion FROM " & tbl & " WHERE vl_gubun = '001' AND vl_version = @version AND vl_conversion <> '' ORDER BY vl_date", svCon)
                cmd.Parameters.AddWithValue("@version", version)
                Dim dt As New DataTable
                dt.Load(cmd.ExecuteReader())
                For Each dr As DataRow In dt.Rows
                    Using conversion As New MySqlCommand(dr("vl_conversion"), myCon)
                        conversion.ExecuteNonQuery()
                    End Using
                Next

                cmd = New MySqlCommand("INSERT INTO proupdate (p_yoyangkiho, p_etc1, p_ymd) VALUES (@yoyangno, @version, NOW())", svCon)
                cmd.Parameters.AddWithValue("@yoyangno", WKSREC(1).Yoyangno)
                cmd.Parameters.AddWithValue("@version", version)
                cmd.ExecuteNonQuery()
            End Using
            If msgShow Then Msg(version & " 버전으로 변환했습니다.", MessageBoxButtons.OK, 1, "")
        Catch ex As Exception
            Msg(version & " 버전 변환에 실패했습니다." & vbCrLf & ex.Message, MessageBoxButtons.OK, 3, "")
        End Try
    End Sub

End Class
