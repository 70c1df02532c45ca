' Holds one pending imported document as a header record with an array of detail lines, loads it
' from the pending header and detail tables by document number, and deletes pending rows. read_dj
' fills the module-level DJinfo, so callers should read DJinfo only after it returns True. Both
' functions report failures in a message box and return False instead of throwing.
Imports System.Data.OleDb
Imports lanrinia.MyProg

Namespace Wxxcx


Module MDL_wxxcx
    ''' <summary>
    ''' Shared by every caller and overwritten field by field on each read_dj call, so a read that
    ''' fails midway leaves a mix of old and new values.
    ''' </summary>
    Public DJinfo As _djzb

    Public Structure _djzb
        Public send_rqsj As Date  '传入时间

        Public ywlx As String      '业务类型
        Public djbh As String      '单据编号
        Public hjsl As Decimal     '合计数量
        Public hjje As Decimal     '合计金额

        Public bz As String        '备注
        Public ckname As String   '仓库
        Public send_id As String '传入帐号
        Public rq As String '日期
        Public jhrq As String '交货日期
        Public yxrq As String ' 有效日期

        Public dwbh As String ' 单位编号
        Public djzt As String '单据状态
        Public jsr As String '经手人
        '''''''''''''收款部分''''''''''''''''''''''''
        Public dk_flag As Boolean ' 是否到款
        Public dk_yjrq As String ' 预计到款日期
        Public dk_skzq As String ' 收款账期
        Public dk_kdfh_flag As Boolean ' 是否款到发货
        Public kp_flag As Boolean ' 是否开票
        Public fplx As String ' 发票类型

        ''' <summary>
        ''' One element per detail row in id order, or Nothing when the document has no detail rows.
        ''' </summary>
        Public djmx() As _djmx
    End Structure

    Public Structure _djmx
        Public djbh As String
        Public cpbh As String
        '''''''''''''财务部分''''''''''''''''''''''''
        Public sl As Decimal ' 数量
        Public dj As Decimal ' 单价
        Public zk As Decimal '折扣
        Public je As Decimal '金额
        Public bz As String ' 备注
        ''''''''''''''''''''''''''''''''''''''''''''''
        Public sl2 As Decimal ' 数量2
        Public suili As Decimal ' 税率
    End Structure


    ''' <summary>
    ''' 删除传入单据待处理数据
    ''' </summary>
    Public Function deldj(ByVal djbh As String) As Boolean
        Try
            ' An empty djbh drops the where clause, so every row in both tables is deleted. Single
            ' quotes are doubled so the number stays inside the SQL literal. Header rows go first,
            ' so if the detail delete fails, the header delete has already run.
            CNmain.RunSql("delete * from 单据待处理导入汇总 " & IIf(djbh = "", "", " where 单据编号='" & Replace(djbh, "'", "''") & "'"))
            CNmain.RunSql("delete * from 单据待处理导入明细 " & IIf(djbh = "", "", " where 单据编号='" & Replace(djbh, "'", "''") & "'"))
            Return True
        Catch ex As Exception
            MessageBox.Show("传入单据删除失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Public Function read_dj(ByVal djbh As String) As Boolean
        Dim SQL As String = ""
        Dim DataReader As OleDbDataReader = Nothing
        Try
            ' An empty number is rejected before any query runs.
            If djbh = "" Then
                MessageBox.Show("请先选择表格中的单据！")
                Return False
            End If
            SQL = ""
            SQL = "select 传入时间,业务类型,单据编号,合计数量,合计金额,备注,仓库,传入帐号,日期,交货日期,有效日期,单位编号,单据状态,经手人,到款,预计到款日期,收款账期,是否款到发货,是否开票,发票类型"
            SQL = SQL & " from 单据待处理导入汇总 where 单据编号='" & Replace(djbh, "'", "''") & "'"
            If Not IsNothing(DataReader) Then DataReader.Close()
            CNmain.RunSql(SQL, DataReader)
            ' A missing header returns False without touching DJinfo, and Finally still closes the
            ' reader.
            If DataReader.HasRows = False Then Return False
            DataReader.Read()
            ' Only the date and yes/no columns go through helper conversions. Other columns are
            ' converted implicitly on assignment, so a value that cannot convert raises and is
            ' reported by the Catch.
            DJinfo.send_rqsj = OC_DbFiledVal_Ret_DateVal(DataReader("传入时间"))
            ' 以下为从单据待处理表中读取 
            DJinfo.ywlx = DataReader("业务类型")
            DJinfo.djbh = DataReader("单据编号")
            DJinfo.hjsl = DataReader("合计数量")
            DJinfo.hjje = DataReader("合计金额")
            DJinfo.bz = DataReader("备注")
            DJinfo.ckname = DataReader("仓库")
            DJinfo.send_id = DataReader("传入帐号")
            DJinfo.rq = DataReader("日期")
            DJinfo.jhrq = DataReader("交货日期")
            DJinfo.yxrq = DataReader("有效日期")
            DJinfo.dwbh = DataReader("单位编号")
            DJinfo.djzt = DataReader("单据状态")
            DJinfo.jsr = DataReader("经手人")

            DJinfo.dk_flag = OC_DbFiledVal_Ret_BooleanVal(DataReader("到款"))
            DJinfo.dk_yjrq = DataReader("预计到款日期")
            DJinfo.dk_skzq = DataReader("收款账期")
            DJinfo.dk_kdfh_flag = OC_DbFiledVal_Ret_BooleanVal(DataReader("是否款到发货"))
            DJinfo.kp_flag = OC_DbFiledVal_Ret_BooleanVal(DataReader("是否开票"))
            DJinfo.fplx = DataReader("发票类型")

            SQL = "select 单据编号,[产品编号],[数量],[单价],[折扣],[金额],[备注],数量2,税率"
            SQL = SQL & " from 单据待处理导入明细 where 单据编号='" & Replace(djbh, "'", "''") & "'  order by id"
            ' The header reader is closed before RunSql hands back a new reader for the detail
            ' query.
            If Not IsNothing(DataReader) Then DataReader.Close()
            CNmain.RunSql(SQL, DataReader)
            ' Starting at -1 makes the first ReDim create index 0. For example, three detail rows
            ' grow djmx to indexes 0 to 2, a length of 3, with one element added per row.
            Dim ii As Integer = -1
            ' Cleared so a document without detail rows does not keep the previous document's
            ' lines.
            DJinfo.djmx = Nothing
            Do While DataReader.Read
                ii = ii + 1
                ReDim Preserve DJinfo.djmx(ii)
                With DJinfo.djmx(ii)
                    .djbh = DataReader("单据编号")
                    .cpbh = DataReader("产品编号")
                    .sl = DataReader("数量")
                    .dj = DataReader("单价")
                    .zk = DataReader("折扣")
                    .je = DataReader("金额")
                    .bz = DataReader("备注")
                    .sl2 = DataReader("数量2")
                    .suili = DataReader("税率")
                End With
            Loop
            ' True is returned even when there are zero detail rows.
            Return True
        Catch ex As Exception
            MessageBox.Show("读取单据失败!" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Runs on every path, including the early returns inside Try.
            If Not IsNothing(DataReader) Then DataReader.Close()
        End Try
    End Function


End Module
End Namespace
