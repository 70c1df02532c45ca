Imports System.IO
Imports System.Data.OleDb
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.ExcelProc.Mdl_npoi

''' <summary>
''' The lines to bring into a document or a table: read from another document, a text file, an
''' Excel file, a product's assembly list or a production step's product list. All IN_ arrays are
''' parallel, indexed 0 to IN_Rec_num (the last index; -1 means nothing was read). A value of
''' -987654321 (Con_NotVal / Con_NotStr) marks a column the source did not supply.
''' </summary>
Public Class Class_MyInData
    Public IN_Rec_num As Integer = -1  '最后一条记录的下标
    Public IN_spbh() As String     '产品编号
    Public IN_SL() As Decimal      '数量
    Public IN_DJ() As Decimal      '单价
    Public IN_ZK() As Decimal      '折扣
    Public IN_SuiLi() As Decimal   '税率
    Public IN_Mxbz() As String     '明细备注
    Public IN_Sou_Text() As String '源文本内容(错误报告用)
    Public IN_DDbh() As String     '订单单据编号
    Public IN_Pd_Qsl() As Decimal  '盘点前数量
    Public IN_Pd_Qje() As Decimal  '盘点前金额
    Public IN_yksl() As Decimal    '盈亏数量
    Public IN_Already_Rksl() As Decimal '已入库数量
    Public IN_Already_Cksl() As Decimal '已出库数量

    '读入的单据的总表信息
    Public IN_Read_ywlx As String = ""
    Public IN_Ret_Djbh As String = ""
    Public IN_Ret_Dwlx As String = ""
    Public IN_Ret_Dwbh As String = ""
    Public IN_Ret_djbz As String = ""
    Public IN_Ret_inck As String = ""
    Public IN_Ret_Scrwd_Djbh As String = ""
    Public IN_Ret_Dk_Flag As Boolean = False
    Public IN_Ret_Dk_yjrq As String = ""
    Public IN_Ret_kdfh_flag As Boolean = False
    Public IN_Ret_skzq As String = ""
    Public IN_Ret_kp_Flag As Boolean = False
    Public IN_Ret_fplx As String = ""

    ''' <summary>The lines that could not be added, as "第n条: 源文本".</summary>
    Public InData_Err_List As New List(Of String)

    ''' <summary>
    ''' Sizes every array to Rec_num + 1 entries; the optional columns start as "not supplied".
    ''' </summary>
    Public Sub init_arr(ByVal Rec_num As Integer)
        ReDim IN_spbh(Rec_num) : ReDim IN_SL(Rec_num) : ReDim IN_DJ(Rec_num) : ReDim IN_ZK(Rec_num)
        ReDim IN_SuiLi(Rec_num) : ReDim IN_Mxbz(Rec_num) : ReDim IN_Sou_Text(Rec_num) : ReDim IN_DDbh(Rec_num)
        ReDim IN_Pd_Qsl(Rec_num) : ReDim IN_Pd_Qje(Rec_num) : ReDim IN_yksl(Rec_num)
        ReDim IN_Already_Rksl(Rec_num) : ReDim IN_Already_Cksl(Rec_num)
        For i As Integer = 0 To Rec_num
            IN_spbh(i) = ""
            IN_DJ(i) = MyVal.Con_NotVal
            IN_ZK(i) = MyVal.Con_NotVal
            IN_SuiLi(i) = MyVal.Con_NotVal
            IN_Mxbz(i) = MyVal.Con_NotStr
            IN_Sou_Text(i) = ""
            IN_DDbh(i) = ""
            IN_Already_Rksl(i) = MyVal.Con_NotVal
            IN_Already_Cksl(i) = MyVal.Con_NotVal
        Next
    End Sub

    ''' <summary>Empties every array and header value.</summary>
    Private Sub Clear_All()
        IN_Rec_num = -1
        init_arr(-1)
        IN_Read_ywlx = "" : IN_Ret_Djbh = "" : IN_Ret_Dwlx = "" : IN_Ret_Dwbh = "" : IN_Ret_djbz = ""
        IN_Ret_inck = "" : IN_Ret_Scrwd_Djbh = "" : IN_Ret_Dk_Flag = False : IN_Ret_Dk_yjrq = ""
        IN_Ret_kdfh_flag = False : IN_Ret_skzq = "" : IN_Ret_kp_Flag = False : IN_Ret_fplx = ""
    End Sub

#Region "从业务单据导入"
    ''' <summary>
    ''' Reads the lines of document Djbh of type Ywlx. When either is empty the user picks the
    ''' document in frmFrom_djbh_in, which offers the types Rec_Ywlx may import from.
    ''' </summary>
    Public Function InData_From_Djbh(ByVal Rec_Ywlx As String, ByVal Ywlx As String, ByVal Djbh As String) As Boolean
        Try
            Dim F As New frmFrom_djbh_in(Rec_Ywlx)
            If Ywlx = "" Or Djbh = "" Then
                F.Set_Select(Ywlx, Djbh)
                If F.ShowDialog() <> DialogResult.OK Then Return False
                Ywlx = F.Sel_Ywlx
                Djbh = F.Sel_Djbh
            End If
            Clear_All()
            If F.Read_Dj(Djbh, Ywlx) = False OrElse F.Rec_num = -1 Then
                MessageBox.Show("不能读取单据【" & Djbh & "】的产品清单！")
                Return False
            End If
            IN_Read_ywlx = Ywlx
            IN_Ret_Djbh = F.Ret_Djbh
            IN_Ret_Dwlx = F.Ret_Dwlx
            IN_Ret_Dwbh = F.Ret_Dwbh
            IN_Ret_djbz = F.Ret_Djbz
            IN_Ret_inck = F.Ret_Zrck
            IN_Ret_Scrwd_Djbh = F.Ret_Scrwd_Djbh
            IN_Ret_Dk_Flag = F.Ret_Dk_Flag
            IN_Ret_Dk_yjrq = F.Ret_Dk_yjrq
            IN_Ret_kdfh_flag = F.Ret_kdfh_flag
            IN_Ret_skzq = F.Ret_skzq
            IN_Ret_kp_Flag = F.Ret_kp_Flag
            IN_Ret_fplx = F.Ret_fplx
            IN_Rec_num = F.Rec_num
            init_arr(IN_Rec_num)
            For i As Integer = 0 To IN_Rec_num
                IN_spbh(i) = F.Spbh(i)
                IN_SL(i) = F.SL(i)
                IN_DJ(i) = F.Dj(i)
                IN_ZK(i) = F.ZK(i)
                IN_SuiLi(i) = F.SuiLi(i)
                IN_Mxbz(i) = F.Bz(i)
                IN_Sou_Text(i) = F.Spbh(i)
                IN_DDbh(i) = F.DDbh(i)
                IN_Pd_Qsl(i) = F.Pdqsl(i)
                IN_Pd_Qje(i) = F.Pdqje(i)
                IN_yksl(i) = F.YkSL(i)
                IN_Already_Rksl(i) = F.Already_Rksl(i)
                IN_Already_Cksl(i) = F.Already_Cksl(i)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show("从业务单据导入失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
#End Region

#Region "从文件导入"
    ''' <summary>
    ''' Reads "编号,数量,单价,折扣,税率" lines from a text file in the layouts FrmFrom_txt_in offers
    ''' for Ywlx. With FileName given the file is read straight, with a comma between columns.
    ''' </summary>
    Public Function InData_From_Txtfile(ByVal Ywlx As String, ByVal FileName As String) As Boolean
        Dim F As New FrmFrom_txt_in
        F.Set_Ywlx(Ywlx)
        If FileName <> "" Then
            F.Read_File(FileName)
        ElseIf F.ShowDialog() <> DialogResult.OK Then
            Return False
        End If
        Clear_All()
        If F.Rec_num = -1 Then Return False
        IN_Rec_num = F.Rec_num
        init_arr(IN_Rec_num)
        For i As Integer = 0 To IN_Rec_num
            IN_spbh(i) = F.Spbh(i).Trim
            IN_SL(i) = F.SL(i)
            IN_DJ(i) = F.Dj(i)
            IN_ZK(i) = F.ZK(i)
            IN_SuiLi(i) = F.SuiLi(i)
            IN_Sou_Text(i) = F.Sou_Text(i)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Reads the first sheet of an Excel file whose first row names the columns 产品编号, 数量 and,
    ''' where the document takes them, 单价, 折扣, 税率, 备注. Rows without a product code are skipped.
    ''' </summary>
    Public Function InData_From_Xlsfile(ByVal Ywlx As String, Optional ByVal FileName As String = "") As Boolean
        If FileName = "" Then
            Dim F As New FrmFrom_Select_file("")
            F.Find_File_Type = "Excel文件|*.xls;*.xlsx"
            F.LBmain.Text = "选择要导入的Excel文件"
            F.LBfile.Text = "Excel文件:"
            F.Text = F.LBmain.Text
            If F.ShowDialog() <> DialogResult.OK Then Return False
            FileName = F.TxtPath_Filename.Text
        End If
        Dim Dt As DataTable = ReadExcelToDatatable(FileName)
        Clear_All()
        If Dt Is Nothing Then Return False
        If Not Dt.Columns.Contains("产品编号") Then
            MessageBox.Show("Excel文件的第一行要有【产品编号】列！")
            Return False
        End If
        Dim Rows As New List(Of DataRow)
        For Each R As DataRow In Dt.Rows
            If OC_DbFiledVal_Ret_StrVal(R("产品编号")).Trim <> "" Then Rows.Add(R)
        Next
        If Rows.Count = 0 Then
            MessageBox.Show("没能读取到记录！")
            Return False
        End If
        IN_Rec_num = Rows.Count - 1
        init_arr(IN_Rec_num)
        For i As Integer = 0 To IN_Rec_num
            Dim R As DataRow = Rows(i)
            IN_spbh(i) = OC_DbFiledVal_Ret_StrVal(R("产品编号")).Trim
            IN_SL(i) = Xls_Val(R, "数量", 0)
            IN_DJ(i) = Xls_Val(R, "单价", MyVal.Con_NotVal)
            IN_ZK(i) = Xls_Val(R, "折扣", MyVal.Con_NotVal)
            IN_SuiLi(i) = Xls_Val(R, "税率", MyVal.Con_NotVal)
            If Dt.Columns.Contains("备注") Then IN_Mxbz(i) = OC_DbFiledVal_Ret_StrVal(R("备注"))
            IN_Sou_Text(i) = String.Join(",", Array.ConvertAll(R.ItemArray, Function(o) OC_DbFiledVal_Ret_StrVal(o)))
        Next
        Return True
    End Function

    ''' <summary>The number in column Col, or NotThere when the sheet has no such column or it is blank or not a number.</summary>
    Private Function Xls_Val(ByVal R As DataRow, ByVal Col As String, ByVal NotThere As Decimal) As Decimal
        If Not R.Table.Columns.Contains(Col) Then Return NotThere
        Dim S As String = OC_DbFiledVal_Ret_StrVal(R(Col)).Trim
        If S = "" OrElse Not IsNumeric(S) Then Return NotThere
        Return CDec(S)
    End Function
#End Region

#Region "导入组装清单、生产工序的产品清单"
    ''' <summary>
    ''' The components of a product for a quantity, picked in frmFrom_cpbh_SL_in (first level, or
    ''' every level). With Cpbh given its first-level components for SL are read straight.
    ''' </summary>
    Public Function InData_From_Zzqd(Optional ByVal Cpbh As String = "", Optional ByVal SL As Decimal = 1) As Boolean
        Dim F As New frmFrom_cpbh_SL_in
        If Cpbh <> "" Then
            F.txtcpbh.Text = Cpbh
            F.txtsl.Text = SL.ToString
            F.Read_zzqd_firstLevelSon(Cpbh)
        ElseIf F.ShowDialog() <> DialogResult.OK Then
            Return False
        End If
        Clear_All()
        If F.Rec_num = -1 Then Return False
        IN_Rec_num = F.Rec_num
        init_arr(IN_Rec_num)
        For i As Integer = 0 To IN_Rec_num
            IN_spbh(i) = F.Spbh(i)
            IN_SL(i) = F.SL(i)
            IN_DJ(i) = F.Dj(i)
            IN_ZK(i) = F.ZK(i)
            IN_SuiLi(i) = F.SuiLi(i)
            IN_Mxbz(i) = F.Mxbz(i)
            IN_Sou_Text(i) = F.Sou_Text(i)
        Next
        Return True
    End Function

    ''' <summary>
    ''' The product list set for a production step (产品清单表, 类型 生产工序). With Scgx empty the
    ''' user picks the step.
    ''' </summary>
    Public Function InData_From_scgx_cpqd(Optional ByVal Scgx As String = "") As Boolean
        If Scgx = "" Then
            Dim F As New frmselect_lb
            F.Set_Window_Work_State("生产工序")
            If F.ShowDialog() <> DialogResult.OK Then Return False
            Scgx = F.cmblb.Text
            If Scgx = "" Then Return False
        End If
        Clear_All()
        Dim Dr As OleDbDataReader = Nothing
        Dim Bh As New List(Of String), Sl As New List(Of Decimal), Bz As New List(Of String)
        Try
            CNmain.RunSql("select 产品编号,数量,备注 from 产品清单表 where 名称='" & Replace(Scgx, "'", "''") & "' and 类型='生产工序' order by id", Dr)
            While Dr.Read
                Bh.Add(OC_DbFiledVal_Ret_StrVal(Dr("产品编号")))
                Sl.Add(OC_DbFiledVal_Ret_DecimalVal(Dr("数量")))
                Bz.Add(OC_DbFiledVal_Ret_StrVal(Dr("备注")))
            End While
        Catch ex As Exception
            MessageBox.Show("读取生产工序的产品清单失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Dr IsNot Nothing Then Dr.Close()
        End Try
        If Bh.Count = 0 Then
            MessageBox.Show("生产工序【" & Scgx & "】没有设置产品清单！")
            Return False
        End If
        IN_Rec_num = Bh.Count - 1
        init_arr(IN_Rec_num)
        For i As Integer = 0 To IN_Rec_num
            IN_spbh(i) = Bh(i)
            IN_SL(i) = Sl(i)
            IN_Mxbz(i) = Bz(i)
            IN_Sou_Text(i) = Bh(i)
        Next
        Return True
    End Function
#End Region

#Region "导入错误报告"
    Public Sub InData_Err_Init()
        InData_Err_List.Clear()
    End Sub

    ''' <summary>Records a line that could not be added; Rec_No counts from 1.</summary>
    Public Sub InData_Err_AddRec(ByVal Sou_Text As String, ByVal Rec_No As Integer)
        InData_Err_List.Add("第" & Rec_No & "条: " & Sou_Text)
    End Sub

    ''' <summary>
    ''' Shows the lines that were not added, when there are any. Last_Rec is the index of the last
    ''' line handled, so Last_Rec + 1 lines were read.
    ''' </summary>
    Public Sub InData_Err_Disp_Report(ByVal Last_Rec As Integer, Optional ByVal Title As String = "")
        If InData_Err_List.Count = 0 Then Exit Sub
        Dim Msg As New Text.StringBuilder
        Msg.AppendLine(IIf(Title = "", "导入", Title) & ": 共读取 " & (Last_Rec + 1) & " 条记录，其中 " & InData_Err_List.Count & " 条没有导入(产品编号不存在或不能使用):")
        Msg.AppendLine()
        For i As Integer = 0 To Math.Min(InData_Err_List.Count, 30) - 1
            Msg.AppendLine(InData_Err_List(i))
        Next
        If InData_Err_List.Count > 30 Then Msg.AppendLine("......")
        MessageBox.Show(Msg.ToString, "导入错误报告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub
#End Region
End Class
