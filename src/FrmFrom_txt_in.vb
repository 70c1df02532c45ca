' Dialog that imports item rows from a delimited text file into parallel public arrays, which the
' caller reads after the dialog closes. Set_Ywlx must be called first: it fills the delimiter list
' and the column-layout list for a business type, and the chosen layout decides which columns
' Read_txt keeps. Read_txt, reached from BtnOk_Click or Read_File, splits each line and stores one
' record per line at the same index in Spbh, SL, Dj, ZK, SuiLi and Sou_Text. Rec_num holds the
' last filled index.
Imports System.IO
Imports System.Text
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel
Imports NPOI.HPSF '这个需要引用文件才可以出来
Imports NPOI.SS.Util
Imports NPOI.HSSF.Util
Public Class FrmFrom_txt_in

    Dim Ywlx As String = ""
    ''' <summary>
    ''' Index of the last record, not a count: -1 means nothing was read, and N records occupy
    ''' indexes 0 to N-1, so a three-line file leaves it at 2.
    ''' </summary>
    Public Rec_num As Integer = -1   '记录总数
    ''' <summary>
    ''' These arrays and Sou_Text are parallel: entry i of each comes from the same source line.
    ''' </summary>
    Public Spbh() As String '商品编号
    Public SL() As Decimal '数量
    Public Dj() As Decimal '单价
    Public ZK() As Decimal '折扣
    Public SuiLi() As Decimal '税率
    Public Sou_Text() As String '源文本内容
    ''' <summary>
    ''' Resets the delimiter choices to comma, space and tab, with comma selected.
    ''' </summary>
    Private Sub Clear_Val()

        cmbjgf.Items.Clear()
        cmbjgf.Items.Add(",")
        cmbjgf.Items.Add("空格")
        cmbjgf.Items.Add("TAB制表符")
        cmbjgf.Text = ","
    End Sub
    ''' <summary>
    ''' A business type matched by no Case leaves the layout list empty. Setting SelectedIndex on
    ''' the cleared list raises SelectedIndexChanged, which runs Style_Chg.
    ''' </summary>
    Public Sub Set_Ywlx(ByVal _Ywlx As String)
        Call Clear_Val()
        Ywlx = _Ywlx
        Cmbstyle.Items.Clear()
        Select Case Ywlx
            Case "外加工出库单", "外加工入库单", "领料出库单", "期初建帐", "生产入库单"
                Cmbstyle.Items.Add("编号")
                Cmbstyle.Items.Add("编号,数量")
                Cmbstyle.Items.Add("编号,数量,单价")
                Cmbstyle.SelectedIndex = 1
            Case "转仓单", "组装清单", "报损单", "报废单", "盘点单", "转仓单", "生产任务单"
                Cmbstyle.Items.Add("编号")
                Cmbstyle.Items.Add("编号,数量")
                Cmbstyle.SelectedIndex = 1
            Case "调价单"
                Cmbstyle.Items.Add("编号,单价")
                Cmbstyle.SelectedIndex = 0
            Case "采购订单", "采购合同", "采购入库单", "采购询价"
                Cmbstyle.Items.Add("编号,数量")
                Cmbstyle.Items.Add("编号,数量,单价")
                ' Discount and tax layouts are offered only when the purchase flags equal -1, the
                ' value of True in VB.
                If LOA_Int_ZK_Use_Cg_Flag = -1 Then
                    Cmbstyle.Items.Add("编号,数量,单价,折扣")
                End If
                If LOA_Int_SuiLi_Use_Cg_Flag = -1 Then
                    Cmbstyle.Items.Add("编号,数量,单价,折扣,税率")
                End If

                Cmbstyle.SelectedIndex = 0
            Case "销售报价", "销售出库单", "销售订单", "销售合同"
                Cmbstyle.Items.Add("编号,数量")
                Cmbstyle.Items.Add("编号,数量,单价")
                ' Same rule as the purchase case, using the sales flags.
                If LOA_Int_ZK_Use_Xs_Flag = -1 Then
                    Cmbstyle.Items.Add("编号,数量,单价,折扣")
                End If
                If LOA_Int_SuiLi_Use_Xs_Flag = -1 Then
                    Cmbstyle.Items.Add("编号,数量,单价,折扣,税率")
                End If

                Cmbstyle.SelectedIndex = 0
        End Select

    End Sub

    Private Sub Cmbstyle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cmbstyle.SelectedIndexChanged
        Call Style_Chg()
    End Sub
    Private Sub Style_Chg()

        panreadme_dj.Visible = False
        panreadme_zk.Visible = False
        ' Shrinks the form so it ends 35 pixels below the OK button, now that both help panels are
        ' hidden.
        Me.Height = BtnOk.Top + BtnOk.Height + 35
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click

        If TxtPath_Filename.Text <> "" Then
            If File.Exists(TxtPath_Filename.Text) = False Then
                MsgBox("文件不存在，或是文件名有误！")
                TxtPath_Filename.Focus()
                Exit Sub
            End If
        Else
            MessageBox.Show("请先选择文件！")
            Exit Sub
        End If

        Call Read_txt()
        If Rec_num = -1 Then
            MsgBox("没能读取到记录！")
            Exit Sub
        End If
        ' Setting DialogResult closes the modal dialog, so the caller sees OK only when at least
        ' one record was read.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    ''' <summary>
    ''' Reads FileName in the current layout without showing the dialog.
    ''' </summary>
    Public Sub Read_File(ByVal FileName As String)
        TxtPath_Filename.Text = FileName
        Call Read_txt()
    End Sub
    Private Sub Read_txt()
        If TxtPath_Filename.Text <> "" Then
            If File.Exists(TxtPath_Filename.Text) = False Then
                MsgBox("文件不存在，或是文件名有误！")
                TxtPath_Filename.Focus()
                Exit Sub
            End If
        Else
            MsgBox("请先选择一个导入的文件！")
            TxtPath_Filename.Focus()
            Exit Sub
        End If
        ' The arrays go back to one slot and Rec_num to -1, so a second read never mixes with
        ' earlier records. Callers must go by Rec_num, not by array length.
        Rec_num = -1
        ReDim Spbh(0)
        ReDim SL(0)
        ReDim Dj(0)
        ReDim ZK(0)
        ReDim SuiLi(0)
        ReDim Sou_Text(0)
        Dim s() As String
        Dim t As String
        Dim sr As StreamReader = Nothing
        ' The list text is mapped to the real separator, and Split uses only its first character.
        Dim Jgf As String = cmbjgf.Text
        If Jgf = "空格" Then
            Jgf = " "
        ElseIf Jgf = "TAB制表符" Then
            Jgf = vbTab
        End If
        Me.Cursor = Cursors.WaitCursor

        Try
            sr = New System.IO.StreamReader(TxtPath_Filename.Text, System.Text.Encoding.Default)
            If sr Is Nothing = False Then
                Do While sr.EndOfStream = False
                    t = sr.ReadLine
                    ' Split always returns at least one element, so a blank line becomes a record
                    ' with an empty code and zero quantity.
                    s = t.Split(CChar(Jgf))
                    If s.GetUpperBound(0) < 0 Then
                        Continue Do
                    End If
                    Rec_num = Rec_num + 1
                    ReDim Preserve Spbh(Rec_num)
                    ReDim Preserve SL(Rec_num)
                    ReDim Preserve Dj(Rec_num)
                    ReDim Preserve ZK(Rec_num)
                    ReDim Preserve SuiLi(Rec_num)
                    ReDim Preserve Sou_Text(Rec_num)
                    Sou_Text(Rec_num) = t
                    Spbh(Rec_num) = s(0)

                    Try
                        ' The string converts to Decimal implicitly. A missing column (index out
                        ' of range) or non-numeric text falls into the Catch and gives 0, so
                        ' "A01,x" yields SL = 0.
                        SL(Rec_num) = s(1)
                    Catch ex As Exception
                        SL(Rec_num) = 0
                    End Try

                    If s.GetUpperBound(0) >= 2 Then
                        Try
                            ' Price, discount and tax use -987654321 rather than 0 when the column
                            ' is absent or unparsable, so callers can tell a missing value from a
                            ' real zero. For "A01,5", Dj, ZK and SuiLi all get it.
                            Dj(Rec_num) = s(2)
                        Catch ex As Exception
                            Dj(Rec_num) = -987654321
                        End Try
                    Else
                        Dj(Rec_num) = -987654321
                    End If
                    If s.GetUpperBound(0) >= 3 Then
                        Try
                            ZK(Rec_num) = s(3)
                        Catch ex As Exception
                            ZK(Rec_num) = -987654321
                        End Try
                    Else
                        ZK(Rec_num) = -987654321
                    End If
                    If s.GetUpperBound(0) >= 4 Then
                        Try
                            SuiLi(Rec_num) = s(4)
                        Catch ex As Exception
                            SuiLi(Rec_num) = -987654321
                        End Try
                    Else
                        SuiLi(Rec_num) = -987654321
                    End If
                    ' The layout then blanks any column it does not include, even if the line had
                    ' one. With the code-and-quantity layout, "A01,5,9.5" keeps SL = 5 but Dj
                    ' becomes -987654321. Layouts not listed here, including the code-and-price
                    ' one, keep fields by position.
                    Select Case Cmbstyle.Text
                        Case "编号,数量"
                            Dj(Rec_num) = -987654321
                            ZK(Rec_num) = -987654321
                            SuiLi(Rec_num) = -987654321
                        Case "编号,数量,单价"
                            ZK(Rec_num) = -987654321
                            SuiLi(Rec_num) = -987654321
                        Case "编号,数量,单价,折扣"
                            SuiLi(Rec_num) = -987654321
                    End Select
                Loop
                sr.Close()
            End If
        Catch ex As Exception
            ' Any read failure discards the whole import by setting Rec_num to -1. Finally still
            ' closes the reader and restores the cursor after Exit Sub.
            MsgBox("读取失败！", MsgBoxStyle.Critical)
            Rec_num = -1
            Exit Sub
        Finally
            If sr IsNot Nothing Then sr.Close()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnSet_default_path_Click(sender As Object, e As EventArgs) Handles btnSet_default_path.Click


        ' Opens the menu with the save-default-path item at the mouse position.
        ContextMenuStrip1.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub 将当前路径作为默认读取路径ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 将当前路径作为默认读取路径ToolStripMenuItem.Click
        ' An empty or nonexistent path falls back to the application folder. Otherwise the file's
        ' directory becomes the default.
        If TxtPath_Filename.Text = "" Then
            LOC_Str_default_File_Path = Application.StartupPath
        Else
            If File.Exists(TxtPath_Filename.Text) = True Then
                LOC_Str_default_File_Path = Path.GetDirectoryName(Path.GetFullPath((TxtPath_Filename.Text)))
            Else
                LOC_Str_default_File_Path = Application.StartupPath
            End If
        End If

        ' Hands the new default to write_gsxx_simp_para under this key. The field itself is the
        ' starting folder for Btnselect_filename_Click.
        write_gsxx_simp_para("默认导入导出文件所在的路径", LOC_Str_default_File_Path.ToString)
    End Sub

    Private Sub Btnselect_filename_Click(sender As Object, e As EventArgs) Handles Btnselect_filename.Click

        Dim openfile As New OpenFileDialog

        openfile.InitialDirectory = LOC_Str_default_File_Path
        openfile.Filter = "txt文本文件|*.txt"
        openfile.FilterIndex = 1

        ' Cancelling the picker leaves the current path unchanged.
        If openfile.ShowDialog = DialogResult.OK Then

            TxtPath_Filename.Text = openfile.FileName
        Else
            Exit Sub
        End If

    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        ' Closes without reading, so the arrays keep whatever an earlier read left.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
