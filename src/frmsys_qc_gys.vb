Imports System.Data.OleDb

''' <summary>
''' 录入供应商的期初应付款: each supplier's opening payable, kept as its 期初建帐 entry in [金额表]
''' through Class_gys.Set_GYS_QCJE. Closed once 结束期初 has run.
''' </summary>
Public Class frmsys_qc_gys

    Public Sub New()
        InitializeComponent()
        ' The global flag is refreshed from the stored 期初建帐 setting; 0 means the opening period
        ' has been ended.
        LOA_Int_qcjz_flag = OC_DbFiledVal_Ret_IntegetVal(Read_sysinfo_simp_para("期初建帐"))
        If LOA_Int_qcjz_flag = 0 Then
            MessageBox.Show("已经结束期初建帐操作，不可以再录入！")
            Me.Close()
        ElseIf OC_Check_Ygqx("增加供应商", True, "") = False Then
            Me.Close()
        End If
    End Sub

    Private Sub my_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Find_sp()
    End Sub

    Private Sub Find_sp()
        Dim rd As OleDbDataReader = Nothing
        DGV.Rows.Clear()
        Try
            ' The left join keeps suppliers that have no 期初建帐 entry, and their amount comes back
            ' as null. Several entries for one supplier are summed into one figure.
            CNmain.RunSql("select xx.供应商编号,xx.供应商,jeb.金额 from [供应商信息] xx left join (select 单位类型_单位编号,sum(金额) as 金额 from [金额表] where 单位类型='供应商' and 业务类型='期初建帐' group by 单位类型_单位编号) jeb on xx.供应商编号=jeb.单位类型_单位编号 order by xx.供应商编号", rd)
            While rd.Read
                DGV.Rows.Add(rd("供应商编号").ToString, rd("供应商").ToString, OC_DbFiledVal_Ret_DecimalVal(rd("金额")))
            End While
        Catch ex As Exception
            MessageBox.Show("读取期初应付款失败！" & vbCrLf & ex.Message)
        Finally
            If Not IsNothing(rd) Then rd.Close()
        End Try
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        DGV.EndEdit()
        Dim Cls As New Class_gys
        ' All rows are saved in one transaction: a False result from any row or an exception rolls
        ' back every row.
        CNmain.BeginTransaction()
        Try
            For Each r As DataGridViewRow In DGV.Rows
                ' Every grid row is passed on, including rows whose amount is zero.
                If Cls.Set_GYS_QCJE(r.Cells(0).Value.ToString, OC_DbFiledVal_Ret_DecimalVal(r.Cells(2).Value)) = False Then
                    CNmain.Rollback()
                    Exit Sub
                End If
            Next
            CNmain.Commit()
            MessageBox.Show("期初应付款已保存。")
        Catch ex As Exception
            CNmain.Rollback()
            MessageBox.Show("保存期初应付款失败！" & vbCrLf & ex.Message)
        End Try
        ' The grid is reloaded after both success and rollback, so it shows what is actually
        ' stored.
        Find_sp()
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
End Class
