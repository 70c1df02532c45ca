' Records a prepayment to a supplier as a single-amount voucher of type 预付款单, with no detail
' lines. Clear_Val prepares a blank form and a provisional number. Leaving the supplier control,
' or pressing btnread, fetches the supplier's balance into lbLjqk. Every edit of txtje reruns
' Re_Cmp_Je, so the paid and remaining labels follow the amount. Saving runs Check_Save and then
' Save_dj, which writes the voucher, a balance-table entry, a history entry and the pictures
' inside one transaction on CNmain, then offers Prn_Dj. load_dj shows a stored voucher and calls
' lock_all, so it can no longer be edited or saved.
Imports System.Data.OleDb
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJBH
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Imports lanrinia.Fastreport_Prn
Public Class frmyw_yfkd
    ''' <summary>
    ''' Supplier helper used only to read the selected supplier's amounts in btnread_Click.
    ''' </summary>
    Dim GYS As New Class_gys
    Dim UClefttree As New UC_LeftTree()
    ''' <summary>
    ''' Pass False to skip the permission check, for example when the form is opened only to show or
    ''' print a stored voucher.
    ''' </summary>
    Public Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。


        If Check_Qx_Flag = True Then
            ' When the user lacks the 采购付款 permission, the form is closed and the rest of
            ' construction is skipped.
            If Mdl_相关函数_员工.OC_Check_Ygqx("采购付款", True, "") = False Then Me.Close() : Exit Sub
        Else

        End If

    End Sub

    Private Sub frmyw_fkd_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F5
                ' F5 opens the voucher search only while its button is usable. Calling the handler
                ' directly would otherwise bypass the button's state.
                If btnfind_dj.Visible = True And btnfind_dj.Enabled = True Then btnfind_dj_Click(Me, Nothing)
        End Select
    End Sub

    Private Sub frmyw_skd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        '加载左边菜单栏
        Call Clear_Val()
        ' Clear_Val runs before the left menu is loaded, so the form already holds a fresh number
        ' and empty fields when the menu appears.
        Call MainWindow_Menu.Mdl_MainWindow_Menu.Load_UCleftTree(UClefttree, panmenu)
    End Sub
    Private Sub focusmove_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DTPrq.KeyDown, txtje.KeyDown, cmbjsfs.KeyDown, cmbdjbz.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves to the next control in tab order. Only the date, amount, payment-method
            ' and remark fields get this behaviour.
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
    Private Sub Clear_Val()
        Uc_Gys1.Fill_Val()
        ' Fill_Val reloads the supplier list, and the text is then blanked so that no supplier is
        ' preselected.
        Uc_Gys1.cmbgys.Text = ""

        ' Loads the payment methods defined for 付款单. The box is blanked so the user must choose
        ' one, which Check_Save enforces.
        Call Fill_JSFS(cmbjsfs, "付款单", False)
        cmbjsfs.Text = ""

        DTPrq.Value = Now


        Call Fill_Ywdjbz(cmbdjbz)
        cmbdjbz.Text = ""

        CmbJsr.Fill_Val(SysVal_Yginfo, False)
        CmbJsr.Text = ""

        txtje.Text = ""

        ' All three amount labels start at zero in the voucher decimal format. btnread_Click and
        ' Re_Cmp_Je later overwrite them.
        lbLjqk.Text = 0.ToString(LOA_Str_dj_xsd)
        lbbcsk.Text = 0.ToString(LOA_Str_dj_xsd)
        lbsyqk.Text = 0.ToString(LOA_Str_dj_xsd)

        ' Shows a provisional number only. Save_dj fetches the number again inside its transaction
        ' and overwrites this one.
        TxtDjbh.Text = GetORSet_New_Djbh("付款单", False, True)

        ' The operator's own number goes into Lbgh, which Prn_Dj prints as the maker.
        Lbgh.Text = OC_Curr_Gh

        UC_ywdj_pic_list1.cls()
        lbdispic_text()
    End Sub

    Private Sub Uc_Gys1_LostFocus(sender As Object, e As EventArgs) Handles Uc_Gys1.LostFocus
        ' Leaving the supplier control refreshes the balance. lock_all hides btnread, so loaded
        ' vouchers skip this refresh.
        If btnread.Enabled = True And btnread.Visible = True Then Call btnread_Click(Me, Nothing)
    End Sub

    Private Sub btnread_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnread.Click
        Dim Rs As OleDbDataReader = Nothing

        lbLjqk.Text = 0.ToString(LOA_Str_dj_xsd)
        lbbcsk.Text = 0.ToString(LOA_Str_dj_xsd)
        lbsyqk.Text = 0.ToString(LOA_Str_dj_xsd)

        Try

            Dim Qck As Decimal, qmk As Decimal, thje As Decimal, qckys As Decimal
            ' Get_Gys_Je returns several amounts through its ByRef arguments. Only qmk is shown,
            ' as the accumulated debt.
            GYS.Get_Gys_Je(Uc_Gys1.GetBh(), qckys, Qck, thje, qmk)
            lbLjqk.Text = qmk.ToString(LOA_Str_dj_xsd)
            ' Recomputes the paid and remaining labels against the newly read debt.
            Call Re_Cmp_Je()
        Catch ex As Exception
            MessageBox.Show("读取供应商欠款出错！" & vbCrLf & ex.Message)

        Finally
            If IsNothing(Rs) = False Then Rs.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Remaining debt is debt minus this payment. Example: lbLjqk 1200 and txtje 300 give lbbcsk
    ''' 300 and lbsyqk 900. Text that is not numeric counts as 0.
    ''' </summary>
    Private Sub Re_Cmp_Je()
        Dim JJE As Decimal = 0
        If IsNumeric(lbLjqk.Text) = True Then JJE = CDec(lbLjqk.Text)

        Dim SKE As Decimal = 0
        If IsNumeric(txtje.Text) = True Then SKE = CDec(txtje.Text)
        lbbcsk.Text = SKE.ToString(LOA_Str_dj_xsd)
        lbsyqk.Text = (JJE - SKE).ToString(LOA_Str_dj_xsd)

    End Sub
    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        Call Prn_Dj()
    End Sub
    ''' <summary>
    ''' With _Edit_Flag True, the template in _FrxFilename opens in the designer and nothing is
    ''' printed. With a printer name, the default template prints directly. With neither, the user
    ''' picks the template, printer, copies or preview in frmprndj.
    ''' </summary>
    Public Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False, Optional ByVal _FrxFilename As String = "")

        Try
            Dim ds As New DataSet
            Dim dtkhxx As New DataTable
            ' The table names are the data-source names the report template refers to, so they
            ' must not change.
            dtkhxx.TableName = "公司信息"
            ds.Tables.Add(dtkhxx)

            Dim dtsupplier As New DataTable
            dtsupplier.TableName = "供应商信息"
            ds.Tables.Add(dtsupplier)

            Dim dtdjhz As New DataTable
            dtdjhz.TableName = "单据汇总"
            ds.Tables.Add(dtdjhz)


            Call Fastreport_Prn.Mdl_prn.Prn_Fill_Gsxx(dtkhxx)
            Call Fastreport_Prn.Mdl_prn.Prn_Fill_Gysxx(dtsupplier, Uc_Gys1.GetBh())

            Call Mdl_prn.Dt_Add_ColAndVal_Str(dtdjhz, "单据编号", TxtDjbh.Text)
            Call Mdl_prn.Dt_Add_ColAndVal_Str(dtdjhz, "制单工号", Lbgh.Text)
            Call Mdl_prn.Dt_Add_ColAndVal_Str(dtdjhz, "制单姓名", OC_Get_Ygname_From_Gh(Lbgh.Text))
            Call Mdl_prn.Dt_Add_ColAndVal_Str(dtdjhz, "经手人", CmbJsr.GetGh())
            Call Mdl_prn.Dt_Add_ColAndVal_Str(dtdjhz, "经手人姓名", CmbJsr.GetXm())
            Call Mdl_prn.Dt_Add_ColAndVal_Str(dtdjhz, "经手人部门", CmbJsr.GetBm())

            Call Mdl_prn.Dt_Add_ColAndVal_Str(dtdjhz, "付款日期", DTPrq.Value.ToString(OC_format_Date))

            Call Mdl_prn.Dt_Add_ColAndVal_Str(dtdjhz, "结算方式", cmbjsfs.Text)

            Call Mdl_prn.Dt_Add_ColAndVal_Str(dtdjhz, "单据备注", cmbdjbz.Text)

            ' The amount is reparsed from the text box and formatted with the print decimal
            ' setting, not the on-screen one.
            Call Mdl_prn.Dt_Add_ColAndVal_Str(dtdjhz, "付款金额", OC_DbFiledVal_Ret_DecimalVal(txtje.Text).ToString(LOC_Str_Prn_JE_Xsd))

            Using report As New FastReport.Report

            report.RegisterData(ds)

            report.PrintSettings.ShowDialog = False

            If _Edit_Flag = True Then '编辑模式
                ' Edit mode opens the designer and returns before any printing.
                report.Load(_FrxFilename)
                report.Design()
                Exit Sub
            End If

            report.Load(Application.StartupPath() & "\" & LOC_Str_PrnFile_Fkd)
            report.PrintSettings.ShowDialog = False

            If _PrinterName = "" Then
                Using frm As New frmprndj(Nothing, LOC_Str_PrnFile_Fkd, "付款单")
                frm.chkpic.Visible = False
                ' Cancelling the print dialog abandons the print. The report is disposed when
                ' Using ends.
                If frm.ShowDialog <> vbOK Then Exit Sub
                ' The template chosen in the dialog replaces the default template loaded just
                ' before.
                report.Load(Application.StartupPath() & "\" & frm.cmbprnfilename.Text)
                report.PrintSettings.Printer = frm.CmbPrinter.Text
                report.PrintSettings.Copies = frm.NUDcopierNum.Value
                If frm.Pre_Flag = True Then '预览
                    ' Preview shows the report and returns without sending it to the printer.
                    report.Show(True)
                    Exit Sub
                End If
                End Using
            Else
                report.PrintSettings.Printer = _PrinterName
            End If

            report.Print()
            End Using
        Catch ex As Exception
            MessageBox.Show("打印失败！" & vbCrLf & ex.Message)
        End Try

    End Sub
    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Try


            ' The button is disabled for the whole save so that a second click cannot start a
            ' second save. Finally re-enables it whatever the outcome.
            If BtnSave.Enabled = False Then Exit Sub

            BtnSave.Enabled = False

            If Check_Save() = False Then Exit Sub

            ' Save_dj returns the saved number, or an empty string on refusal or failure. Only a
            ' successful save clears the form for the next voucher.
            If Save_dj() <> "" Then
                '清空重新开单
                Call Clear_Val()
            End If
        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            BtnSave.Enabled = True
        End Try

        Exit Sub
    End Sub


    Private Sub BtnSelect_yggh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh.Click
        ' Select_gh receives the current handler number, so the selection dialog can start from
        ' it. Its result becomes the new handler.
        CmbJsr.SetGh(Select_gh(CmbJsr.GetGh()))
    End Sub

    ''' <summary>
    ''' The checks run in a fixed order: supplier, number, handler, amount, payment method. Only the
    ''' first failure is reported.
    ''' </summary>
    Private Function Check_Save() As Boolean
        Try
            If Uc_Gys1.Check_gys_Exist() = False Then
                MessageBox.Show("供应商编号不存在，请重新选择！")
                Return False
                Exit Function
            End If

            If TxtDjbh.Text = "" Then
                MessageBox.Show("请先录入单据编号！")
                Return False
                Exit Function
            End If

            If Check_Gh_Exist(CmbJsr.GetGh()) = False Then
                MessageBox.Show("经手人工号不存在，请检查！")
                Return False
                Exit Function
            End If


            If IsNumeric(txtje.Text) = False Then MessageBox.Show("请先录入正确的付款金额！") : Return False : Exit Function
            ' Normalises the amount text to the voucher decimal format. Save_dj then converts this
            ' text with CDec.
            txtje.Text = CDec(txtje.Text).ToString(LOA_Str_dj_xsd)

            If cmbjsfs.Text = "" Then MessageBox.Show("请先选择结算方式！") : Return False : Exit Function

            Return True
        Catch ex As Exception
            MessageBox.Show("检测保存条件时出错！" & vbCrLf & ex.Message)
            Return False
        Finally
        End Try

    End Function

    Private Function Save_dj() As String
        Dim Brtbegin As Boolean = False
        Dim RS As OleDbDataReader = Nothing
        Try


            Dim DR As Integer = -1

            ' The period-closing check and the booking-date check both come before the
            ' confirmation prompt. A refusal therefore ends the save without asking.
            If Mdl_公共子程序.END_QCJZ(False) = False Then
                Return ""
                Exit Function
            End If

            If Mdl_公共子程序.Check_JZ_Date(DTPrq.Value) = False Then
                Return ""
                Exit Function
            End If

            If MessageBox.Show("您确认要保存当前单据吗？", "提示", MessageBoxButtons.YesNo) = vbNo Then
                Return ""
                Exit Function
            End If


            Me.Cursor = Cursors.WaitCursor


            ' Everything from here to Commit is one transaction. Each early Return leaves Brtbegin
            ' True, so the Finally block rolls the work back.
            CNmain.BeginTransaction()
            Brtbegin = True

            ' Takes the voucher number inside the transaction. This number, not the provisional
            ' one from Clear_Val, is the one stored.
            TxtDjbh.Text = GetORSet_New_Djbh("付款单", True, True)

            If TxtDjbh.Text = "" Then MessageBox.Show("请先录入单据编号！") : Return ""

            '填充付款单主表数据
            Dim MDJ As New Mdl_金额_收款单_付款单._DJStruct_Skd_Fkd

            MDJ.Ywlx = "预付款单"
            MDJ.Djbh = TxtDjbh.Text
            MDJ.DwType = "供应商"
            MDJ.DwType_Dwbh = Uc_Gys1.GetBh()

            ' Safe to convert directly, because Check_Save has already validated and reformatted
            ' txtje.
            MDJ.Je = CDec(txtje.Text)
            MDJ.DjJe = 0
            MDJ.Dec_YSFkje = 0
            MDJ.Jqbh = OC_Curr_jqbh

            MDJ.Jsfs = cmbjsfs.Text
            MDJ.Jsr = CmbJsr.GetGh()

            MDJ.Rq = DTPrq.Value
            MDJ.Bz = cmbdjbz.Text

            MDJ.FP_code = ""
            MDJ.FP_lx = ""
            MDJ.FP_je = 0
            MDJ.FP_rq = ""

            ' A prepayment has no detail lines, so only the header record is written.
            MDJ.MX = Nothing

            If Mdl_金额_收款单_付款单.Skd_Fkd_Add(MDJ) = False Then
                Return ""
                Exit Function
            End If

            Dim MJEB As Mdl_金额_收款单_付款单._DJStruct_Jeb
            '加入余额表
            MJEB.Ywlx = "预付款单"
            MJEB.Djbh = MDJ.Djbh
            MJEB.Rq = MDJ.Rq
            MJEB.DwType = MDJ.DwType
            MJEB.DwType_Dwbh = MDJ.DwType_Dwbh
            MJEB.Bz = MDJ.Bz
            MJEB.Jsfs = MDJ.Jsfs
            MJEB.Jsr = MDJ.Jsr
            MJEB.Jqbh = MDJ.Jqbh
            ' The balance-table entry stores the amount with the opposite sign. Example: a payment
            ' of 500 is stored as -500.
            MJEB.Je = MDJ.Je * (-1)

            If Mdl_金额_收款单_付款单.JEB_Add(MJEB, True) = False Then
                Return ""
                Exit Function
            End If

            '单据操作历史  新增单据
            If Dj_Operation_History_Add("预付款单", MDJ.Djbh, "新增单据", "") = False Then
                Return ""
                Exit Function
            End If

            '单据图片上传  
            If ywdj_pic.ywdj_save("预付款单", TxtDjbh.Text, UC_ywdj_pic_list1) = False Then
                Return ""
                Exit Function
            End If

            CNmain.Commit()
            ' Brtbegin is cleared right after Commit, so the Finally block does not roll back a
            ' committed save.
            Brtbegin = False
            Me.Cursor = Cursors.Default
            MsgBox("保存操作完成！" & vbCrLf & vbCrLf & "单据编号:" & TxtDjbh.Text, MsgBoxStyle.OkOnly)

            ' Printing is offered only after commit. A print failure therefore cannot undo the
            ' save.
            If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Call Prn_Dj()
            End If

            Return TxtDjbh.Text
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            If Brtbegin = True Then CNmain.Rollback()
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally
            If IsNothing(RS) = False Then RS.Close()
            Me.Cursor = Cursors.Default
            If Brtbegin = True Then CNmain.Rollback()
        End Try

    End Function

    Private Sub txtje_TextChanged(sender As Object, e As EventArgs) Handles txtje.TextChanged
        Call Re_Cmp_Je()
    End Sub


    Private Sub btnfind_dj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_dj.Click
        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_付款单查询()
    End Sub

    Public Function load_dj(ByVal djbh As String) As Boolean
        Dim Rs As OleDbDataReader = Nothing
        Try
            Dim MDJ As Mdl_金额_收款单_付款单._DJStruct_Skd_Fkd = Mdl_金额_收款单_付款单.Skd_Fkd_read("预付款单", djbh)
            ' A voucher that cannot be read returns False without touching the form.
            If IsNothing(MDJ) = True Then Return False : Exit Function


            Uc_Gys1.SetBh(MDJ.DwType_Dwbh)
            DTPrq.Value = MDJ.Rq
            txtje.Text = MDJ.Je.ToString(LOA_Str_dj_xsd)
            cmbjsfs.Text = MDJ.Jsfs

            TxtDjbh.Text = MDJ.Djbh
            CmbJsr.Text = MDJ.Jsr
            ' The maker is not part of the stored record here, so the label is blanked rather than
            ' left showing the current operator.
            Lbgh.Text = ""
            cmbdjbz.Text = MDJ.Bz

            Call ywdj_pic.load_ywdj_pic("预付款单", djbh, UC_ywdj_pic_list1)
            Call ywdj_pic.set_djbh(TxtDjbh.Text, UC_ywdj_pic_list1)
            lbdispic_text()

            ' Makes the loaded voucher read-only and hides the save, read and balance controls.
            Call lock_all()

            Return True
        Catch ex As Exception
            MsgBox("读取付款单出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If IsNothing(Rs) = False Then Rs.Close()
        End Try
    End Function
    Private Sub lock_all()
        Uc_Gys1.Enabled = False
        DTPrq.Enabled = False
        txtje.Enabled = False
        cmbjsfs.Enabled = False
        TxtDjbh.Enabled = False
        CmbJsr.Enabled = False
        cmbdjbz.Enabled = False

        btnread.Visible = False
        panqkqk.Visible = False
        BtnSave.Visible = False
        BtnSelect_yggh.Visible = False

        ' Without the 采购付款 permission, picture controls are hidden and disabled. Otherwise the
        ' picture list is switched to work against the database.
        If Mdl_相关函数_员工.OC_Check_Ygqx("采购付款", False, "") = False Then
            lbdispic.Visible = False
            UC_ywdj_pic_list1.disable()
        Else
            UC_ywdj_pic_list1.Work_db_flag = True
        End If
    End Sub

    Private Sub lbdispic_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        ' Assigns the result of the comparison, so the list's visibility toggles. Example: visible
        ' True makes the comparison False, which hides it.
        UC_ywdj_pic_list1.Visible = UC_ywdj_pic_list1.Visible = False
        lbdispic_text()
    End Sub
    Private Sub lbdispic_text()
        If UC_ywdj_pic_list1.Visible = True Then
            lbdispic.Text = "点击隐藏单据图片 ▲"
        Else
            lbdispic.Text = "点击添加单据图片 ▼"
        End If
    End Sub

    Private Sub BtnHelp_Click(sender As Object, e As EventArgs) Handles BtnHelp.Click
        Call Mdl_公共子程序.Show_Help("付款")
    End Sub
End Class
