''' <summary>
''' Dialog that writes the payment flag, receipt or payment number and invoice details onto chosen
''' detail rows of one document. The constructor stores the business type, document number and row
''' ids, and closes the form if the permission check fails. OK then updates each id and returns OK,
''' while Close returns Cancel.
''' </summary>
Public Class frminput_fpgl 
    Dim ywlx As String = ""
    Dim djbh As String = ""
    Dim id() As Long = Nothing

    Public Sub New(ByVal _ywlx As String, ByVal _djbh As String, ByVal _id() As Long)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        ywlx = _ywlx
        djbh = _djbh
        id = _id
        ' The permission name is built from the business type, so each type is checked separately.
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(ywlx & "_正式单_更改到款状态和开票信息", True, "") = False Then
            Me.Close()
        Else
            If ywlx = "销售出库单" Then
                lbdjbhtitle.Text = "收款单号:"
            Else
                lbdjbhtitle.Text = "付款单号:"
            End If
        End If

    End Sub
    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click

        Try
            If MessageBox.Show("确认要更改发票信息吗?", "发票管理", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub

            ' If id is Nothing, GetUpperBound throws, and the Catch shows the error instead.
            For i As Integer = 0 To id.GetUpperBound(0)

                ' Single quotes are doubled so the text stays inside the SQL literals.
                Dim sql_u As String = "update 业务单据明细 set 结款=" & chkDK_flag.Checked & ",收款单号='" & Replace(txtskdh.Text, "'", "''") & "',发票票号='" & Replace(txtfp_code.Text, "'", "''") & "',发票类型='" & Replace(cmbfp_lx.Text, "'", "''") & "',开票日期='" & Replace(txtfp_rq.Text, "'", "''") & "' "
                sql_u = sql_u & " where 业务类型='" & Replace(ywlx, "'", "''") & "' and 单据编号='" & Replace(djbh, "'", "''") & "' and id=" & id(i)
                Mdl_数据库相关.CNmain.RunSql(sql_u)

            Next

            ' This runs only after every update succeeds; if one fails partway, the earlier rows
            ' stay changed and the form stays open.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show("更改失败!" & ex.Message)
        End Try



    End Sub
End Class
