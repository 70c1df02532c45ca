Imports System.IO

''' <summary>
''' A product's pictures (FrmDOC's picture page and the "查看产品图片" commands), kept in
''' [产品图片] (产品编号, 图片). Up to Max_pic_num pictures are added from files and deleted at once
''' in the database, unless Only_look_flag; the first one is also copied to a local file whose path
''' 产品信息.图片路径 holds (down_first_pic_to_local_ret_fullpathlocalpic) for printing and export.
''' </summary>
Public Class UC_imglist
    ''' <summary>
    ''' An empty value means no product is loaded, and BtnAdd refuses to add then.
    ''' </summary>
    Private Cpbh As String = ""
    Private Pic_Type As String = "商品"
    ''' <summary>
    ''' Ids, Imgs and FlowPics.Controls run in parallel: index i of each refers to the same picture,
    ''' since init fills all three together.
    ''' </summary>
    Private Ids As New List(Of Object)
    Private Imgs As New List(Of Image)
    ''' <summary>
    ''' A value of -1 means no picture is selected.
    ''' </summary>
    Private Sel_Index As Integer = -1
    Private _Max_pic_num As Integer = 1
    Private _Only_look_flag As Boolean = False

    <System.ComponentModel.DefaultValue(1)>
    Public Property Max_pic_num As Integer
        Get
            Return _Max_pic_num
        End Get
        Set(ByVal value As Integer)
            ' Values below 1 are raised to 1; for example, 0 becomes 1.
            _Max_pic_num = Math.Max(value, 1)
        End Set
    End Property

    <System.ComponentModel.DefaultValue(False)>
    Public Property Only_look_flag As Boolean
        Get
            Return _Only_look_flag
        End Get
        Set(ByVal value As Boolean)
            _Only_look_flag = value
            ' Only adding and deleting are hidden; viewing and saving still work.
            BtnAdd.Visible = Not value
            BtnDel.Visible = Not value
        End Set
    End Property

    ''' <summary>Shows the pictures of a product ("" shows none).</summary>
    Public Sub init(ByVal _Cpbh As String, ByVal _Pic_Type As String)
        Cpbh = OC_DbFiledVal_Ret_StrVal(_Cpbh)
        Pic_Type = _Pic_Type
        ' The images of the previous product are disposed before the lists are cleared, because
        ' init replaces all of them.
        For Each Img As Image In Imgs
            Img.Dispose()
        Next
        Ids.Clear() : Imgs.Clear() : FlowPics.Controls.Clear() : Sel_Index = -1
        If Cpbh = "" Then Exit Sub
        Dim Rd As OleDb.OleDbDataReader = Nothing
        Try
            ' Ordering by id makes index 0 the earliest stored picture, the same one that
            ' down_first_pic_to_local_ret_fullpathlocalpic writes.
            Rd = ywdj_pic.Db_Cmd("select [id],[图片] from [产品图片] where [产品编号]=? order by [id]", Cpbh).ExecuteReader()
            Do While Rd.Read()
                ' Null or undecodable rows are skipped before anything is added, so the three
                ' lists stay aligned and indexes count only the pictures shown.
                If IsDBNull(Rd("图片")) Then Continue Do
                Dim Img As Image = ywdj_pic.Bytes_To_Image(CType(Rd("图片"), Byte()))
                If Img Is Nothing Then Continue Do
                Ids.Add(Rd("id"))
                Imgs.Add(Img)
                Dim Pb As New PictureBox
                Pb.Size = New Size(120, 120)
                Pb.SizeMode = PictureBoxSizeMode.Zoom
                Pb.BorderStyle = BorderStyle.FixedSingle
                Pb.Image = Img
                AddHandler Pb.Click, AddressOf Pic_Click
                AddHandler Pb.DoubleClick, AddressOf Pic_DoubleClick
                FlowPics.Controls.Add(Pb)
            Loop
        Catch ex As Exception
            ' After a read error the pictures loaded so far stay shown, and the reader is closed
            ' in Finally.
            MessageBox.Show("读取产品图片失败！" & vbCrLf & ex.Message)
        Finally
            If Rd IsNot Nothing Then Rd.Close()
        End Try
        If Imgs.Count > 0 Then Select_Pic(0)
    End Sub

    ''' <summary>Opens picture Index of the product full size; with Prompt_flag says so when there is none.</summary>
    Public Sub look(ByVal _Cpbh As String, ByVal Index As Integer, ByVal Prompt_flag As Boolean)
        ' Reloads when another product is asked for, so look also works for a product that is not
        ' the one shown.
        If OC_DbFiledVal_Ret_StrVal(_Cpbh) <> Cpbh Then init(_Cpbh, Pic_Type)
        ' An index out of range, such as 2 when there are two pictures, prompts only when
        ' Prompt_flag is set.
        If Index >= 0 AndAlso Index < Imgs.Count Then
            ywdj_pic.Show_Pic_Window(Imgs(Index), Cpbh)
        ElseIf Prompt_flag Then
            MessageBox.Show("产品 " & Cpbh & " 没有图片！")
        End If
    End Sub

    ''' <summary>
    ''' Writes the product's first picture to pic\&lt;产品编号&gt;.jpg beside the program and returns
    ''' that path; "" (and no file) when the product has no picture.
    ''' </summary>
    Public Function down_first_pic_to_local_ret_fullpathlocalpic(ByVal _Cpbh As String) As String
        _Cpbh = OC_DbFiledVal_Ret_StrVal(_Cpbh)
        If _Cpbh = "" Then Return ""
        ' Each invalid file-name character in the number becomes "_", so "A/01" maps to
        ' pic\A_01.jpg under the startup folder.
        Dim Fn As String = Path.Combine(Path.Combine(Application.StartupPath, "pic"), Safe_Name(_Cpbh) & ".jpg")
        Dim Rd As OleDb.OleDbDataReader = Nothing
        Try
            Rd = ywdj_pic.Db_Cmd("select [图片] from [产品图片] where [产品编号]=? order by [id]", _Cpbh).ExecuteReader()
            Do While Rd.Read()
                If IsDBNull(Rd("图片")) Then Continue Do
                ' The first non-null row is written, creating the folder if needed and overwriting
                ' any earlier file.
                Directory.CreateDirectory(Path.GetDirectoryName(Fn))
                File.WriteAllBytes(Fn, CType(Rd("图片"), Byte()))
                Return Fn
            Loop
            ' With no picture, a file left from before is deleted so the path cannot lead to an
            ' old picture.
            If File.Exists(Fn) Then File.Delete(Fn)
            Return ""
        Catch ex As Exception
            ' Any error returns "" just as no picture does; a file written earlier may remain.
            Return ""
        Finally
            If Rd IsNot Nothing Then Rd.Close()
        End Try
    End Function

    Private Shared Function Safe_Name(ByVal S As String) As String
        For Each C As Char In Path.GetInvalidFileNameChars()
            S = S.Replace(C, "_"c)
        Next
        Return S
    End Function

    Private Sub Select_Pic(ByVal I As Integer)
        Sel_Index = I
        For J As Integer = 0 To FlowPics.Controls.Count - 1
            FlowPics.Controls(J).BackColor = IIf(J = I, SystemColors.Highlight, SystemColors.Control)
        Next
    End Sub

    Private Sub Pic_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The box's index in FlowPics equals the picture's index in Ids and Imgs.
        Select_Pic(FlowPics.Controls.IndexOf(CType(sender, Control)))
    End Sub

    Private Sub Pic_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        look(Cpbh, FlowPics.Controls.IndexOf(CType(sender, Control)), False)
    End Sub

    Private Sub BtnLook_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnLook.Click
        ' With nothing selected, picture 0 opens; with no pictures at all, the user is told so.
        look(Cpbh, Math.Max(Sel_Index, 0), True)
    End Sub

    Private Sub BtnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAdd.Click
        If Cpbh = "" Then MessageBox.Show("请先保存产品资料，再添加图片！") : Exit Sub
        ' The limit is checked against the pictures shown: with Max_pic_num 3 and three pictures,
        ' adding is refused.
        If Imgs.Count >= _Max_pic_num Then MessageBox.Show("每个产品最多可以保存 " & _Max_pic_num & " 张图片，请先删除不要的图片！") : Exit Sub
        Dim Od As New OpenFileDialog
        Od.Filter = "图片文件|*.jpg;*.jpeg;*.png;*.bmp;*.gif|所有文件|*.*"
        If Od.ShowDialog() = DialogResult.OK Then
            Dim Bytes() As Byte = File.ReadAllBytes(Od.FileName)
            ' The file is decoded only as a test; the original bytes are stored unchanged.
            If ywdj_pic.Bytes_To_Image(Bytes) Is Nothing Then
                MessageBox.Show("不是图片文件：" & Od.FileName)
            Else
                Try
                    ywdj_pic.Db_Cmd("insert into [产品图片] ([产品编号],[图片]) values (?,?)", Cpbh, Bytes).ExecuteNonQuery()
                    ' After the insert, the product's picture path is refreshed; a failure in
                    ' either step shows the message.
                    cpbh_set_picpath_to_cpxx(Cpbh)
                Catch ex As Exception
                    MessageBox.Show("保存产品图片失败！" & vbCrLf & ex.Message)
                End Try
                ' Reloading from the database gives the new picture its id; the reload also runs
                ' after a failed insert.
                init(Cpbh, Pic_Type)
            End If
        End If
        Od.Dispose()
    End Sub

    Private Sub BtnDel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDel.Click
        If Sel_Index < 0 OrElse Sel_Index >= Ids.Count Then MessageBox.Show("请先点击选择要删除的图片！") : Exit Sub
        If MessageBox.Show("要删除选中的图片吗？", "删除", MessageBoxButtons.YesNo) <> DialogResult.Yes Then Exit Sub
        Try
            ' Deleting by the selected picture's id removes only that row, not the product's other
            ' pictures.
            ywdj_pic.Db_Cmd("delete from [产品图片] where [id]=?", Ids(Sel_Index)).ExecuteNonQuery()
            cpbh_set_picpath_to_cpxx(Cpbh)
        Catch ex As Exception
            MessageBox.Show("删除产品图片失败！" & vbCrLf & ex.Message)
        End Try
        init(Cpbh, Pic_Type)
    End Sub

    Private Sub BtnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSave.Click
        If Sel_Index < 0 OrElse Sel_Index >= Imgs.Count Then Exit Sub
        Dim Sd As New SaveFileDialog
        Sd.Filter = "jpg文件|*.jpg"
        Sd.FileName = Safe_Name(Cpbh) & ".jpg"
        ' The decoded image is re-encoded as JPEG whatever format it was stored in.
        If Sd.ShowDialog() = DialogResult.OK Then Imgs(Sel_Index).Save(Sd.FileName, Imaging.ImageFormat.Jpeg)
        Sd.Dispose()
    End Sub
End Class
