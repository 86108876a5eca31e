Imports MySql.Data.MySqlClient

Namespace Global.pelnodexModCommon
    Public Module modCommon

        Public Structure WKSRECType
            ' The clinic's 요양기호.
            Public Yoyangno As String
        End Structure

        ' The program's folder, where the libraries loaded at run time lie.
        Public BasePath As String
        ' The connection to the clinic's local database.
        Public myCon As MySqlConnection
        ' WKSREC(1) holds this clinic's record.
        Public WKSREC(1) As WKSRECType

        ' Opens the local database named by the setting LocalDB and reads this clinic's record.
        Public Sub DbConLoad(msgShow As Boolean)
            myCon = New MySqlConnection(ConfigurationManager.AppSettings("LocalDB"))
            Try
                myCon.Open()
                Dim dt = My_SELECT(myCon, "SELECT c_yoyangkiho FROM clinic", myCon.Database)
                If dt.Rows.Count > 0 Then WKSREC(1).Yoyangno = dt.Rows(0)("c_yoyangkiho") & ""
            Catch ex As Exception
                If msgShow Then Msg("로컬 데이터베이스 연결에 실패했습니다." & vbCrLf & ex.Message, MessageBoxButtons.OK, 3, "")
            End Try
        End Sub

        Public Function My_SELECT(con As MySqlConnection, sql As String, db As String) As DataTable
            con.ChangeDatabase(db)
            Dim dt As New DataTable
            Using da As New MySqlDataAdapter(sql, con)
                da.Fill(dt)
            End Using
            Return dt
        End Function

        ' The value of a setting in the local setup table, "" where there is none.
        Public Function clientSetupRead(group As String, code As String) As String
            Using cmd As New MySqlCommand("SELECT cs_value FROM client_setup WHERE cs_group = @group AND cs_code = @code", myCon)
                cmd.Parameters.AddWithValue("@group", group)
                cmd.Parameters.AddWithValue("@code", code)
                Return cmd.ExecuteScalar() & ""
            End Using
        End Function

        ' icon: 1 information, 2 warning, 3 error, 4 question.
        Public Function Msg(text As String, buttons As MessageBoxButtons, icon As Integer, caption As String) As DialogResult
            Dim icons() As MessageBoxIcon = {MessageBoxIcon.None, MessageBoxIcon.Information, MessageBoxIcon.Warning, MessageBoxIcon.Error, MessageBoxIcon.Question}
            Return MessageBox.Show(text, caption, buttons, icons(icon))
        End Function

        ' Loads the library from BasePath and makes an instance of the named class.
        Public Function DllReflection(dllName As String, className As String) As Object
            Dim asm = Reflection.Assembly.LoadFrom(IO.Path.Combine(BasePath, dllName))
            Return Activator.CreateInstance(asm.GetTypes().First(Function(t) t.Name = className))
        End Function

    End Module
End Namespace
