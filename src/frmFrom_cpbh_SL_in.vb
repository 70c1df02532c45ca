''' <summary>
''' Turns a product code and a quantity into a list of component records, which a caller reads from
''' the public parallel arrays once the dialog returns OK. On confirm it either reads the product's
''' direct assembly rows from the database, or runs a frmzzyl calculation and keeps every nonzero
''' requirement except the input product. Both readers reset Rec_num to -1 and then grow all seven
''' arrays together, so one index names the same record in each. Dj, ZK and SuiLi are always filled
''' with -987654321.
''' </summary>
Public Class frmFrom_cpbh_SL_in

    Dim SqlStr As New Text.StringBuilder
    Dim Djbh As String
    ''' <summary>
    ''' Index of the last filled record, so the count is Rec_num + 1. A value of -1 means nothing
    ''' was read.
    ''' </summary>
    Public Rec_num As Integer = -1  '记录数
    Public Spbh() As String  '记录物料编号
    Public SL() As Decimal    '记录物料数量
    Public Dj() As Decimal
    Public ZK() As Decimal
    Public SuiLi() As Decimal
    Public Mxbz() As String
    ''' <summary>
    ''' Both readers store the component code here.
    ''' </summary>
    Public Sou_Text() As String '原文

    Private Sub BtnSelect_spbh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_cpbh.Click
        Dim Ret() As String
        ' Select_cpbh returns Nothing when nothing is chosen. Otherwise only the first element is
        ' used.
        Ret = MyProg.Mdl_公共子程序.Select_cpbh("单选", txtcpbh.Text)
        If Not IsNothing(Ret) Then
            txtcpbh.Text = Ret(0)
        End If
    End Sub

    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        If txtcpbh.Text.Trim = "" Then
            MsgBox("请先录入产品编号！")
            Exit Sub
        End If

        ' This check guards the CDec(txtsl.Text) conversions that both readers perform.
        If Not IsNumeric(txtsl.Text) Then
            MessageBox.Show("请先录入需要的产品数量！")
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        ' Unchecked reads only the direct components. Checked expands the full material tree with
        ' the entered quantity.
        If Me.chkallson.Checked = False Then
            Me.Read_zzqd_firstLevelSon(txtcpbh.Text)
        Else
            Me.Read_zzqd_Ret_ALLSon(New String(0) {Me.txtcpbh.Text}, New Decimal(0) {CDec(Me.txtsl.Text)})
        End If

        Me.Cursor = Cursors.Default

        ' Rec_num stays -1 when there are no assembly rows, a read error occurs or no nonzero
        ' component exists. The dialog then stays open.
        If Rec_num = -1 Then
            MsgBox("导入失改，不能读取到记录！")
            Exit Sub
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub


    Public Function Read_zzqd_Ret_ALLSon(ByVal Cpbh() As String, ByVal CPSL() As Decimal) As Boolean

        '对于给定的产品编号及数量，给查询出全套材料
        Rec_num = -1
        Dim frmzzyl1 As frmzzyl
        frmzzyl1 = New frmzzyl
        frmzzyl1.chkCp_Nokcs.Checked = True
        frmzzyl1.chknokcs.Checked = True
        frmzzyl1.chknoxql.Checked = True
        frmzzyl1.chkDispCPQD.Checked = False
        ' Only the DGVkcyl grid filled by Cmp_ZZYL is read afterwards, and the helper form is then
        ' disposed.
        frmzzyl1.Cmp_ZZYL(Cpbh, CPSL)

        '只取输出结果中除产品本身的其它数据
        Dim Retcpbh() As String = Cpbh
        Dim RetCPSL() As Decimal = CPSL
        Dim ij As Integer = -1
        Dim TmpPH() As String = Nothing
        Dim TmpSL() As Decimal = Nothing
        For Each r As DataGridViewRow In frmzzyl1.DGVkcyl.Rows
            If r.Cells("本次需求").Value = 0 Then Continue For
            ' Rows whose code equals any input code are skipped. For example, input A×2 with grid
            ' rows A 2, B 4 and C 0 yields only B 4.
            For im As Integer = 0 To Retcpbh.GetUpperBound(0)
                If Retcpbh(im) = r.Cells("产品编号").Value Then GoTo NextRow
            Next
            ij += 1
            ReDim Preserve TmpPH(ij)
            ReDim Preserve TmpSL(ij)
            TmpPH(ij) = r.Cells("产品编号").Value
            TmpSL(ij) = r.Cells("本次需求").Value
NextRow:
        Next
        frmzzyl1.Dispose()
        ' If nothing is collected, the function returns False with Rec_num still -1.
        If TmpPH Is Nothing Then Return False

        For i As Integer = 0 To TmpPH.GetUpperBound(0)
            Me.Rec_num += 1
            ReDim Preserve Me.Spbh(Me.Rec_num)
            Me.Spbh(Me.Rec_num) = TmpPH(i)
            ReDim Preserve Me.SL(Me.Rec_num)
            Me.SL(Me.Rec_num) = TmpSL(i)
            ReDim Preserve Me.Dj(Me.Rec_num)
            Me.Dj(Me.Rec_num) = -987654321
            ReDim Preserve Me.ZK(Me.Rec_num)
            Me.ZK(Me.Rec_num) = -987654321
            ReDim Preserve Me.SuiLi(Me.Rec_num)
            Me.SuiLi(Me.Rec_num) = -987654321
            ReDim Preserve Me.Mxbz(Me.Rec_num)
            ' This path has no remarks, so Mxbz gets the placeholder as a string. The first-level
            ' path takes 备注 instead.
            Me.Mxbz(Me.Rec_num) = "-987654321"
            ReDim Preserve Me.Sou_Text(Me.Rec_num)
            Me.Sou_Text(Me.Rec_num) = TmpPH(i)
        Next
        Return True

    End Function

    Public Function Read_zzqd_firstLevelSon(ByVal Cpbh As String) As Boolean

        Rec_num = -1
        Me.Cursor = Cursors.WaitCursor

        Dim CNlocal As Data.OleDb.OleDbDataReader = Nothing '定义数据集对象
        Try
            SqlStr = New Text.StringBuilder
            ' Single quotes are doubled so the code fits inside the SQL literal. Ordering by id
            ' keeps the stored assembly order.
            SqlStr.Append("select [组装产品编号],[组装数量],备注  from [产品组装表] where [产品编号]='" & Cpbh.Replace("'", "''") & "' order by id")
            CNmain.RunSql(SqlStr.ToString, CNlocal)

            ' With no rows the function returns early, but the Finally block still closes the
            ' reader and restores the cursor.
            If CNlocal.HasRows = False Then
                MessageBox.Show("产品没有组装清单！")
                Return False
            End If

            Rec_num = -1

            While (CNlocal.Read)
                Rec_num += 1
                ReDim Preserve Me.Spbh(Rec_num)
                Me.Spbh(Rec_num) = CNlocal.Item("组装产品编号")
                ReDim Preserve Me.SL(Rec_num)
                ' The per-unit quantity is scaled by the entered amount. For example, 组装数量 3 with
                ' txtsl 5 gives SL 15.
                Me.SL(Rec_num) = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(CNlocal.Item("组装数量")) * CDec(txtsl.Text)

                ReDim Preserve Me.Dj(Rec_num)
                Me.Dj(Rec_num) = -987654321
                ReDim Preserve Me.ZK(Rec_num)
                Me.ZK(Rec_num) = -987654321
                ReDim Preserve Me.SuiLi(Rec_num)
                Me.SuiLi(Rec_num) = -987654321
                ReDim Preserve Me.Mxbz(Rec_num)
                Me.Mxbz(Rec_num) = CNlocal.Item("备注")
                ReDim Preserve Me.Sou_Text(Rec_num)
                Me.Sou_Text(Rec_num) = CNlocal.Item("组装产品编号")
            End While
            Return True
        Catch ex As Exception
            ' Arrays may already hold some rows. Resetting the count makes the caller treat the
            ' read as empty.
            Rec_num = -1
            MsgBox("读取单据记录出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(CNlocal) Then CNlocal.Close()
            Me.Cursor = Cursors.Default
            ' This call runs on every exit path, including the early return.
            Prompt_Proc_Close()
        End Try

    End Function

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Enter in the code box moves to the select button if the box is empty, or to the quantity box
    ''' otherwise. Enter in the quantity box moves to the next control.
    ''' </summary>
    Private Sub focusmove_Keydown(sender As Object, e As KeyEventArgs) Handles txtsl.KeyDown, txtcpbh.KeyDown

        If e.KeyCode = Keys.Enter Then
            If CType(sender, TextBox).Name = txtcpbh.Name Then
                If txtcpbh.Text = "" Then
                    BtnSelect_cpbh.Focus()
                    Exit Sub
                End If
                txtsl.Focus()
            Else
                Me.SelectNextControl(sender, True, True, True, True)
            End If
        End If
    End Sub
End Class
