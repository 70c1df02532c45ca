Imports System.Data.OleDb
Imports System.IO

Namespace ywdj_pic
    ''' <summary>
    ''' A document's attached pictures, kept in [单据图片] (业务类型, 单据编号, 图片编号, 名称, 图片)
    ''' of the firm's database. The documents save them with themselves (ywdj_save, inside their
    ''' transaction on CNmain) and read them back when they load (load_ywdj_pic).
    ''' </summary>
    Public Module ywdj_pic

        ' A command on CNmain's own connection, so it runs inside the document's transaction. A value
        ' left Nothing goes in as empty text, as it did when such values were written into the SQL.
        Friend Function Db_Cmd(ByVal Sql As String, ByVal ParamArray Vals() As Object) As OleDbCommand
            Dim Cn As OleDbConnection = Nothing
            CNmain.Get_Oledb(Cn)
            If Cn.State <> ConnectionState.Open Then Cn.Open()
            Dim Cmd As New OleDbCommand(Sql, Cn)
            For Each V As Object In Vals
                If TypeOf V Is Byte() Then
                    Cmd.Parameters.Add("?", OleDbType.LongVarBinary).Value = V
                Else
                    Cmd.Parameters.Add("?", OleDbType.VarWChar).Value = If(V, "")
                End If
            Next
            Return Cmd
        End Function

        ''' <summary>Writes the list's pictures under the document, replacing those it had.</summary>
        Public Function ywdj_save(ByVal Ywlx As String, ByVal Djbh As String, ByRef Uc As UC_ywdj_pic_list) As Boolean
            Try
                Db_Cmd("delete from [单据图片] where [业务类型]=? and [单据编号]=?", Ywlx, Djbh).ExecuteNonQuery()
                For I As Integer = 0 To Uc.Pic_Bytes.Count - 1
                    Db_Cmd("insert into [单据图片] ([业务类型],[单据编号],[图片编号],[名称],[图片]) values (?,?,?,?,?)",
                           Ywlx, Djbh, (I + 1).ToString, Uc.Pic_Names(I), Uc.Pic_Bytes(I)).ExecuteNonQuery()
                Next
                Uc.Set_Dj(Ywlx, Djbh)
                Return True
            Catch ex As Exception
                MessageBox.Show("保存单据图片失败！" & vbCrLf & ex.Message)
                Return False
            End Try
        End Function

        ''' <summary>Lists the pictures saved with the document.</summary>
        Public Sub load_ywdj_pic(ByVal Ywlx As String, ByVal Djbh As String, ByRef Uc As UC_ywdj_pic_list)
            Uc.cls()
            Uc.Set_Dj(Ywlx, Djbh)
            If Djbh = "" Then Exit Sub
            Dim Rd As OleDbDataReader = Nothing
            Try
                Rd = Db_Cmd("select [名称],[图片] from [单据图片] where [业务类型]=? and [单据编号]=? order by [id]", Ywlx, Djbh).ExecuteReader()
                Do While Rd.Read()
                    If Not IsDBNull(Rd("图片")) Then Uc.Add_Pic(OC_DbFiledVal_Ret_StrVal(Rd("名称")), CType(Rd("图片"), Byte()))
                Loop
            Catch ex As Exception
                MessageBox.Show("读取单据图片失败！" & vbCrLf & ex.Message)
            Finally
                If Rd IsNot Nothing Then Rd.Close()
            End Try
        End Sub

        ''' <summary>Tells the list the document's number once it has one.</summary>
        Public Sub set_djbh(ByVal Djbh As String, ByRef Uc As UC_ywdj_pic_list)
            Uc.Set_Dj(Uc.Ywlx, Djbh)
        End Sub

        ''' <summary>Shows a picture full size in a window of its own.</summary>
        Public Sub Show_Pic_Window(ByVal Img As Image, ByVal Title As String)
            If Img Is Nothing Then Exit Sub
            Dim F As New Form
            Dim Pb As New PictureBox
            Pb.Dock = DockStyle.Fill
            Pb.SizeMode = PictureBoxSizeMode.Zoom
            Pb.Image = Img
            F.Controls.Add(Pb)
            F.Text = Title
            F.StartPosition = FormStartPosition.CenterScreen
            F.Size = New Size(Math.Min(Math.Max(Img.Width + 20, 300), 1000), Math.Min(Math.Max(Img.Height + 40, 240), 760))
            F.ShowDialog()
            F.Dispose()
        End Sub

        ''' <summary>The picture in the bytes, or Nothing when they hold none.</summary>
        Public Function Bytes_To_Image(ByVal Bytes() As Byte) As Image
            Try
                Using Ms As New MemoryStream(Bytes)
                    Return New Bitmap(Image.FromStream(Ms))
                End Using
            Catch
                Return Nothing
            End Try
        End Function
    End Module
End Namespace
