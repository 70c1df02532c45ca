Imports System.IO

''' <summary>
''' The strip of a document's attached pictures (shown by each document's lbdispic link). Pictures
''' are added from files, opened full size by a click and deleted or saved to a file from the right
''' button's menu. The document writes them with ywdj_pic.ywdj_save; with Work_db_flag set (a saved
''' document viewed by someone who may change it) each change is written at once.
''' </summary>
Public Class UC_ywdj_pic_list
    Friend Pic_Names As New List(Of String)
    Friend Pic_Bytes As New List(Of Byte())
    Private _Ywlx As String = ""
    Private _Djbh As String = ""
    Private _Work_db_flag As Boolean = False

    <System.ComponentModel.DefaultValue(False)>
    Public Property Work_db_flag As Boolean
        Get
            Return _Work_db_flag
        End Get
        Set(ByVal value As Boolean)
            _Work_db_flag = value
        End Set
    End Property

    Public ReadOnly Property Ywlx As String
        Get
            Return _Ywlx
        End Get
    End Property

    Friend Sub Set_Dj(ByVal Ywlx As String, ByVal Djbh As String)
        _Ywlx = Ywlx
        _Djbh = Djbh
    End Sub

    ''' <summary>Empties the list for a new document.</summary>
    Public Sub cls()
        Pic_Names.Clear()
        Pic_Bytes.Clear()
        For Each C As Control In FlowPics.Controls
            Dim Pb As PictureBox = TryCast(C, PictureBox)
            If Pb IsNot Nothing AndAlso Pb.Image IsNot Nothing Then Pb.Image.Dispose()
        Next
        FlowPics.Controls.Clear()
        _Djbh = ""
    End Sub

    ''' <summary>Leaves the pictures to be looked at only.</summary>
    Public Sub disable()
        BtnAdd.Enabled = False
        删除ToolStripMenuItem.Enabled = False
    End Sub

    Friend Sub Add_Pic(ByVal Name As String, ByVal Bytes() As Byte)
        Dim Img As Image = ywdj_pic.Bytes_To_Image(Bytes)
        If Img Is Nothing Then Exit Sub
        Pic_Names.Add(Name)
        Pic_Bytes.Add(Bytes)
        Dim Pb As New PictureBox
        Pb.Size = New Size(32, 32)
        Pb.Margin = New Padding(2)
        Pb.SizeMode = PictureBoxSizeMode.Zoom
        Pb.BorderStyle = BorderStyle.FixedSingle
        Pb.Image = Img
        Pb.Cursor = Cursors.Hand
        Pb.ContextMenuStrip = ContextMenuStrip1
        ToolTip1.SetToolTip(Pb, Name)
        AddHandler Pb.Click, AddressOf Pic_Click
        FlowPics.Controls.Add(Pb)
    End Sub

    ' With Work_db_flag a saved document's pictures are written at once.
    Private Sub Save_Now()
        If _Work_db_flag AndAlso _Djbh <> "" AndAlso _Ywlx <> "" Then ywdj_pic.ywdj_save(_Ywlx, _Djbh, Me)
    End Sub

    Private Sub BtnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAdd.Click
        Dim Od As New OpenFileDialog
        Od.Filter = "图片文件|*.jpg;*.jpeg;*.png;*.bmp;*.gif|所有文件|*.*"
        Od.Multiselect = True
        If Od.ShowDialog() = DialogResult.OK Then
            For Each Fn As String In Od.FileNames
                Dim N As Integer = Pic_Bytes.Count
                Add_Pic(Path.GetFileName(Fn), File.ReadAllBytes(Fn))
                If Pic_Bytes.Count = N Then MessageBox.Show("不是图片文件：" & Fn)
            Next
            Save_Now()
        End If
        Od.Dispose()
    End Sub

    Private Sub Pic_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim Me_ As MouseEventArgs = TryCast(e, MouseEventArgs)
        If Me_ IsNot Nothing AndAlso Me_.Button <> MouseButtons.Left Then Exit Sub
        Dim I As Integer = FlowPics.Controls.IndexOf(CType(sender, Control))
        ywdj_pic.Show_Pic_Window(CType(sender, PictureBox).Image, Pic_Names(I))
    End Sub

    Private Function Menu_Pic_Index() As Integer
        Return FlowPics.Controls.IndexOf(ContextMenuStrip1.SourceControl)
    End Function

    Private Sub 删除ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 删除ToolStripMenuItem.Click
        Dim I As Integer = Menu_Pic_Index()
        If I < 0 Then Exit Sub
        If MessageBox.Show("要删除这张图片吗？", "删除", MessageBoxButtons.YesNo) <> DialogResult.Yes Then Exit Sub
        Dim Pb As Control = FlowPics.Controls(I)
        FlowPics.Controls.RemoveAt(I)
        Pb.Dispose()
        Pic_Names.RemoveAt(I)
        Pic_Bytes.RemoveAt(I)
        Save_Now()
    End Sub

    Private Sub 另存为ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 另存为ToolStripMenuItem.Click
        Dim I As Integer = Menu_Pic_Index()
        If I < 0 Then Exit Sub
        Dim Sd As New SaveFileDialog
        Sd.FileName = Pic_Names(I)
        If Sd.ShowDialog() = DialogResult.OK Then File.WriteAllBytes(Sd.FileName, Pic_Bytes(I))
        Sd.Dispose()
    End Sub
End Class
