Imports lanrinia.MyProg
Imports lanrinia.MyProg.Mdl_公共子程序

''' <summary>
''' Asked before a production task (生产任务单) is approved: shows the materials its products need,
''' what is in stock and what is short, and returns OK when the approval goes ahead.
''' </summary>
Public Class frmYw_Scrwd_Sh
    ''' <summary>
    ''' Shared by every lookup in Load_Xql.
    ''' </summary>
    Dim Sp As New Class_SP

    Public Sub New(ByVal Djbh As String)
        InitializeComponent()
        lbdjbh.Text = Djbh
        ' The grid is filled in the constructor, before the form is shown, so a read error appears
        ' as a message before the dialog opens.
        Load_Xql(Djbh)
    End Sub

    ''' <summary>
    ''' One row per material of the task's kits: the quantity the task needs (kit quantity times the
    ''' quantity per kit), the stock and the shortage.
    ''' </summary>
    Private Sub Load_Xql(ByVal Djbh As String)
        Dim rd As OleDb.OleDbDataReader = Nothing
        Try
            Dim Dt As New DataTable
            Dt.Columns.Add("产品编号", GetType(String))
            Dt.Columns.Add("产品名称", GetType(String))
            Dt.Columns.Add("规格型号", GetType(String))
            Dt.Columns.Add("单位", GetType(String))
            Dt.Columns.Add("需求数", GetType(Decimal))
            Dt.Columns.Add("库存数", GetType(Decimal))
            Dt.Columns.Add("欠缺数", GetType(Decimal))
            ' Cpbh and Sl are parallel lists, one entry per task line, in id order.
            Dim Cpbh As New List(Of String)
            Dim Sl As New List(Of Decimal)
            CNmain.RunSql("select 产品编号,数量 from 业务单据明细 where 业务类型='生产任务单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id", rd)
            While rd.Read
                Cpbh.Add(OC_DbFiledVal_Ret_StrVal(rd("产品编号")))
                Sl.Add(OC_DbFiledVal_Ret_DecimalVal(rd("数量")))
            End While
            rd.Close()
            ' Set to Nothing so the Finally block does not close this reader a second time.
            rd = Nothing
            For i As Integer = 0 To Cpbh.Count - 1
                Dim Son() As String = Nothing
                Dim Son_Sl() As Decimal = Nothing
                Dim Son_Zz() As Boolean = Nothing
                Sp.ZZ_get_zzsp_son(Cpbh(i), Son, Son_Sl, False, Son_Zz)
                ' A product for which no parts come back adds nothing to the table.
                If Son Is Nothing Then Continue For
                For j As Integer = 0 To Son.GetUpperBound(0)
                    ' For example, 2 per kit for a line of 10 kits needs 20.
                    Dim Need As Decimal = Son_Sl(j) * Sl(i)
                    ' A material used by several kits is summed into a single row. The quote is
                    ' doubled so the filter expression stays valid.
                    Dim Found() As DataRow = Dt.Select("产品编号='" & Son(j).Replace("'", "''") & "'")
                    If Found.Length > 0 Then
                        Found(0)("需求数") = CDec(Found(0)("需求数")) + Need
                    Else
                        Dim r As DataRow = Dt.NewRow
                        Dim Mc As String = "", Ggxh As String = "", Dw As String = ""
                        Sp.Get_Sp_mc_ggxh_dw(Son(j), Mc, Ggxh, Dw)
                        r("产品编号") = Son(j)
                        r("产品名称") = Mc
                        r("规格型号") = Ggxh
                        r("单位") = Dw
                        r("需求数") = Need
                        ' Stock is read once, when the material's row is first created.
                        r("库存数") = Sp.Get_SP_KCSL(Son(j), "", 0)
                        Dt.Rows.Add(r)
                    End If
                Next
            Next
            For Each r As DataRow In Dt.Rows
                ' For example, a need of 20 against stock of 15 gives 5, while stock of 30 gives
                ' 0, so the shortage is never negative.
                Dim Qq As Decimal = CDec(r("需求数")) - CDec(r("库存数"))
                r("欠缺数") = IIf(Qq > 0, Qq, 0)
            Next
            DGV.DataSource = Dt
            DGV.ReadOnly = True
        Catch ex As Exception
            MessageBox.Show("读取物料需求失败！" & vbCrLf & ex.Message)
        Finally
            If rd IsNot Nothing Then rd.Close()
        End Try
    End Sub

    Private Sub btnok_Click(sender As Object, e As EventArgs) Handles btnok.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub btncancel_Click(sender As Object, e As EventArgs) Handles btncancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

End Class
