Imports System.Data.OleDb

''' <summary>
''' 聊天室: the operators' lines in [聊天记录], newest last, each under its operator's name. The
''' window looks for new lines every few seconds.
''' </summary>
Public Class Frmtalk
    ''' <summary>
    ''' Last_ID is the highest id already shown. Each query asks only for larger ids, so every line
    ''' is appended once, and starting at 0 makes the first load read every row with a positive id.
    ''' </summary>
    Private Last_ID As Integer = 0

    Private Sub Frmtalk_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "聊天室 - " & OC_Curr_Gh
        ' The first load runs before the timer starts, so each tick afterwards fetches only lines
        ' newer than those.
        Load_New_Lines()
        TimerTalk.Enabled = True
    End Sub

    Private Sub Load_New_Lines()
        Dim cn As OleDbConnection = Nothing
        Dim rd As OleDbDataReader = Nothing
        Try
            CNmain.Get_Oledb(cn)
            Dim cmd As New OleDbCommand("select id,日期,工号,内容 from [聊天记录] where id>? order by id", cn)
            cmd.Parameters.AddWithValue("@id", Last_ID)
            rd = cmd.ExecuteReader()
            While rd.Read
                ' Last_ID advances row by row, and the order by id leaves it at the largest id
                ' read. If reading stops partway, the lines already appended stay and Last_ID
                ' matches them.
                Last_ID = CInt(rd("id"))
                txtrec.AppendText(MyYgxx.Mdl_相关函数_员工.OC_Get_Ygname_From_Gh(rd("工号").ToString) & "(" & rd("工号").ToString & ") " & CDate(rd("日期")).ToString(OC_format_DateTime) & vbCrLf & "    " & rd("内容").ToString & vbCrLf)
            End While
        Catch ex As Exception
            ' A failure stops the timer, so the error is shown once rather than on every tick.
            ' Sending a line still calls Load_New_Lines but does not restart the timer.
            TimerTalk.Enabled = False
            MessageBox.Show("读取聊天记录失败！" & vbCrLf & ex.Message)
        Finally
            If Not IsNothing(rd) Then rd.Close()
        End Try
    End Sub

    Private Sub BtnSend_Click(sender As Object, e As EventArgs) Handles BtnSend.Click
        ' Input that is blank after trimming sends nothing.
        If txtinput.Text.Trim = "" Then Exit Sub
        Dim cn As OleDbConnection = Nothing
        Try
            CNmain.Get_Oledb(cn)
            Dim cmd As New OleDbCommand("insert into [聊天记录] (日期,工号,内容) values (?,?,?)", cn)
            ' The stored time is this machine's Now.
            cmd.Parameters.AddWithValue("@rq", Now)
            cmd.Parameters.AddWithValue("@gh", OC_Curr_Gh)
            cmd.Parameters.AddWithValue("@nr", txtinput.Text.Trim)
            cmd.ExecuteNonQuery()
            txtinput.Clear()
            ' Reloading right after the insert shows the user's own line along with any newer
            ' lines from others. Last_ID keeps the next tick from adding it again.
            Load_New_Lines()
        Catch ex As Exception
            MessageBox.Show("发送失败！" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub TimerTalk_Tick(sender As Object, e As EventArgs) Handles TimerTalk.Tick
        Load_New_Lines()
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
End Class
