' Copies reference data from an old database opened as a MyDB into the main database CNmain:
' customers, suppliers, categories, warehouses and production steps. Each routine follows the same
' path: clear the target rows in CNmain, count the source rows to add a progress row to the form's
' dt and select it in dgv, then reopen oldcmd on the data query and copy row by row. The loop
' writes progress into the last grid row, which is taken to be the row just added to dt, so that
' row must be added before the loop starts. Each routine returns True when done; on an exception
' it shows a message and returns False, and its Finally block closes the readers.
Imports lanrinia.MyProg

Partial Public Class FrmSet_In_old_mdb
    Inherits System.Windows.Forms.Form


#Region "参数信息表导入"

#Region "客户信息"
    ''' <summary>
    ''' Imports customers. Old customer rows are joined with the customer categories so that each
    ''' row carries a category name in place of a category number. Each row is loaded into obj.Khxx
    ''' and saved through KH_Add. Khbh and Khmc are declared outside the Try so the error message
    ''' can name the customer being processed.
    ''' </summary>
    Private Function IN_kh(ByVal olddb As MyDB) As Boolean
        Dim i As Integer = 0
        Dim oldcmd As OleDb.OleDbDataReader = Nothing
        Dim Khbh As String = ""
        Dim Khmc As String = ""
        Try
            Dim obj As New Class_Kh
            Dim sqlstr As String = ""

            ' Empties the whole customer table first, so running the import again does not add the
            ' same customers twice.
            Mdl_数据库相关.CNmain.RunSql("delete * from 客户信息")
            olddb.RunSql("select count(*) as spnum from 客户信息 ", oldcmd)
            ' A count(*) query always returns exactly one row, so the result of Read is not
            ' checked.
            oldcmd.Read()
            dr = dt.NewRow
            dr.Item("项目") = "导入客户"
            dr.Item("总数") = oldcmd.Item("spnum")
            dr.Item("进度") = 0
            dt.Rows.Add(dr)
            dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)


            ' The inner query keeps only the category rows for the '客户' project. The left join
            ' then maps kh.类别 to a name and keeps customers with no matching category, whose 类别名称
            ' is then null.
            sqlstr = "select 类别编号,类别 from 类别 where 项目='客户'"
            sqlstr = "select kh.*,lb.类别 as 类别名称 from 客户信息 kh left join (" & sqlstr & ") lb on kh.类别=lb.类别编号   "
            ' The count reader is closed before RunSql reuses oldcmd for the data query.
            If Not IsNothing(oldcmd) Then oldcmd.Close()
            olddb.RunSql(sqlstr, oldcmd)

            Do While oldcmd.Read
                i = i + 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = i
                ' True only when i is a multiple of 10. For example, i=20 gives 2=2, while i=25
                ' gives 2.5 against 2. The message loop therefore runs every tenth row, which
                ' keeps the window and the progress cell repainting.
                If i / 10 = Int(i / 10) Then Application.DoEvents()


                ' The same obj is reused for every row, so Khxx is reinitialised before each
                ' customer's fields are filled.
                obj.KH_Init(obj.Khxx)

                obj.Khxx.Khbh = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("客户编号"))
                obj.Khxx.Khmc = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("客户"))
                ' Keeps the current number and name for the error message in the Catch block.
                Khbh = obj.Khxx.Khbh : Khmc = obj.Khxx.Khmc
                obj.Khxx.Lb = OC_Str_Rules(OC_DbFiledVal_Ret_StrVal(oldcmd.Item("类别名称")))
                ' Only the first contact slot is filled from the old data.
                obj.Khxx.Lxr(0).Xm = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("客户联系人"))
                obj.Khxx.Dh = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("客户电话"))
                obj.Khxx.Sj = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("客户手机"))
                obj.Khxx.Cz = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("客户传真"))
                obj.Khxx.Email = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("客户email"))
                obj.Khxx.Http = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("客户http"))
                ' The old table has no QQ column, so this field is set to an empty string.
                obj.Khxx.qq = ""
                obj.Khxx.Yb = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("客户邮编"))
                obj.Khxx.Dz = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("客户地址"))

                obj.Khxx.Khh0 = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("客户开户行1"))
                obj.Khxx.Khh1 = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("客户开户行2"))
                obj.Khxx.Khh2 = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("客户开户行3"))
                obj.Khxx.Khh3 = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("客户开户行4"))
                obj.Khxx.Zh0 = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("客户帐号1"))
                obj.Khxx.Zh1 = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("客户帐号2"))
                obj.Khxx.Zh2 = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("客户帐号3"))
                obj.Khxx.Zh3 = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("客户帐号4"))
                obj.Khxx.Sh = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("客户税号"))
                ' Remark, settlement, delivery, business scope and credit grade have no old source
                ' and are set to empty strings.
                obj.Khxx.Bz = ""
                obj.Khxx.Jsfs = ""
                obj.Khxx.Fhfs = ""
                obj.Khxx.Jyfw = ""
                obj.Khxx.Xydj = ""
                obj.Khxx.Zje = OC_DbFiledVal_Ret_DecimalVal(oldcmd.Item("总金额"))
                ' Zsk is set to zero, while Ysk is taken from the old 总收款 column.
                obj.Khxx.Zsk = 0
                obj.Khxx.Ysk = OC_DbFiledVal_Ret_DecimalVal(oldcmd.Item("总收款"))
                obj.Khxx.Qkqx = OC_DbFiledVal_Ret_DecimalVal(oldcmd.Item("欠款期限"))
                obj.Khxx.Qksx = OC_DbFiledVal_Ret_DecimalVal(oldcmd.Item("欠款上限"))
                obj.Khxx.Stop_Flag = 0

                ' Saves the customer with "旧版导入" passed as the source label.
                obj.KH_Add("旧版导入")
            Loop

            Return True
        Catch ex As Exception
            ' If the failure happens before the first row is read, the number and name shown are
            ' empty strings.
            MessageBox.Show("导入客户信息失败！" & vbCrLf & "当前客户编号:" & Khbh & " ,名称:" & Khmc & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(oldcmd) Then oldcmd.Close()
        End Try
    End Function
    ''' <summary>
    ''' Imports suppliers the same way IN_kh imports customers. The differences are the '供应商'
    ''' category project, Zfk set to zero, Yfk taken from 总付款 and Fkqx taken from 付款期限. This routine
    ''' sets no debt limit field.
    ''' </summary>
    Private Function IN_gys(ByVal olddb As MyDB) As Boolean
        Dim i As Integer = 0
        Dim oldcmd As OleDb.OleDbDataReader = Nothing
        Dim gysbh As String = ""
        Dim gysmc As String = ""
        Try
            Dim obj As New Class_GYS
            Dim sqlstr As String = ""

            Mdl_数据库相关.CNmain.RunSql("delete * from 供应商信息")
            olddb.RunSql("select count(*) as spnum from 供应商信息 ", oldcmd)
            oldcmd.Read()
            dr = dt.NewRow
            dr.Item("项目") = "导入供应商"
            dr.Item("总数") = oldcmd.Item("spnum")
            dr.Item("进度") = 0
            dt.Rows.Add(dr)
            dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)


            sqlstr = "select 类别编号,类别 from 类别 where 项目='供应商'"
            sqlstr = "select kh.*,lb.类别 as 类别名称 from 供应商信息 kh left join (" & sqlstr & ") lb on kh.类别=lb.类别编号  "
            If Not IsNothing(oldcmd) Then oldcmd.Close()
            olddb.RunSql(sqlstr, oldcmd)

            Do While oldcmd.Read
                i = i + 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = i
                ' Calls DoEvents on every tenth row, using the same multiple-of-10 test as the
                ' customer import.
                If i / 10 = Int(i / 10) Then Application.DoEvents()


                obj.GYS_Init(obj.Gysxx)

                obj.Gysxx.gysbh = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("供应商编号"))
                obj.Gysxx.gysmc = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("供应商"))
                gysbh = obj.Gysxx.gysbh : gysmc = obj.Gysxx.gysmc
                obj.Gysxx.Lb = OC_Str_Rules(OC_DbFiledVal_Ret_StrVal(oldcmd.Item("类别名称")))
                obj.Gysxx.Lxr(0).Xm = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("供应商联系人"))
                obj.Gysxx.Dh = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("供应商电话"))
                obj.Gysxx.Sj = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("供应商手机"))
                obj.Gysxx.Cz = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("供应商传真"))
                obj.Gysxx.Email = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("供应商email"))
                obj.Gysxx.Http = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("供应商http"))
                obj.Gysxx.qq = ""
                obj.Gysxx.Yb = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("供应商邮编"))
                obj.Gysxx.Dz = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("供应商地址"))

                obj.Gysxx.Khh0 = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("供应商开户行1"))
                obj.Gysxx.Khh1 = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("供应商开户行2"))
                obj.Gysxx.Khh2 = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("供应商开户行3"))
                obj.Gysxx.Khh3 = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("供应商开户行4"))
                obj.Gysxx.Zh0 = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("供应商帐号1"))
                obj.Gysxx.Zh1 = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("供应商帐号2"))
                obj.Gysxx.Zh2 = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("供应商帐号3"))
                obj.Gysxx.Zh3 = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("供应商帐号4"))
                obj.Gysxx.Sh = OC_DbFiledVal_Ret_StrVal(oldcmd.Item("供应商税号"))
                obj.Gysxx.Bz = ""
                obj.Gysxx.Jsfs = ""
                obj.Gysxx.Fhfs = ""
                obj.Gysxx.Jyfw = ""
                obj.Gysxx.Xydj = ""
                obj.Gysxx.Zje = OC_DbFiledVal_Ret_DecimalVal(oldcmd.Item("总金额"))
                ' Zfk is set to zero, while Yfk carries the old total paid.
                obj.Gysxx.Zfk = 0
                obj.Gysxx.Yfk = OC_DbFiledVal_Ret_DecimalVal(oldcmd.Item("总付款"))
                obj.Gysxx.Fkqx = OC_DbFiledVal_Ret_DecimalVal(oldcmd.Item("付款期限"))
                obj.Gysxx.Stop_Flag = 0

                obj.Gys_Add("旧版导入")
            Loop

            Return True
        Catch ex As Exception
            MessageBox.Show("导入供应商信息失败！" & vbCrLf & "当前供应商编号:" & gysbh & " ,名称:" & gysmc & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(oldcmd) Then oldcmd.Close()
        End Try
    End Function
    ''' <summary>
    ''' Lbtype names the project in the main 类别 table. The three known category types map to the old
    ''' project names: for example, "客户类别" reads old rows with 项目='客户' and writes them with
    ''' 项目='客户类别'. Any other Lbtype is used unchanged on both sides.
    ''' </summary>
    Private Function IN_LB(ByVal olddb As MyDB, ByVal Lbtype As String) As Boolean
        Dim i As Integer = 0
        Dim oldcmd As OleDb.OleDbDataReader = Nothing
        Dim cmd As OleDb.OleDbDataReader = Nothing
        Dim cs As Integer = 0
        Try
            Dim sqlstr As String = ""
            Dim type As String = Lbtype
            Select Case Lbtype
                Case "产品类别"
                    type = "产品"
                Case "客户类别"
                    type = "客户"
                Case "供应商类别"
                    type = "供应商"
            End Select
            ' Only the rows for this Lbtype are deleted; categories of other projects remain.
            Mdl_数据库相关.CNmain.RunSql("delete * from 类别 where 项目='" & Lbtype & "'")
            olddb.RunSql("select count(*) as spnum from 类别 where 项目='" & type & "'", oldcmd)
            oldcmd.Read()
            dr = dt.NewRow
            dr.Item("项目") = "导入类别-" & Lbtype
            dr.Item("总数") = oldcmd.Item("spnum")
            dr.Item("进度") = 0
            dt.Rows.Add(dr)
            dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)

            i = 0
            sqlstr = "select * from 类别 where 项目='" & type & "'"
            If Not IsNothing(oldcmd) Then oldcmd.Close()
            olddb.RunSql(sqlstr, oldcmd)

            Do While oldcmd.Read
                i = i + 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = i
                If i / 10 = Int(i / 10) Then Application.DoEvents()

                ' cmd is reused for every row, so the previous lookup reader is closed before the
                ' next query opens a new one.
                If Not IsNothing(cmd) Then cmd.Close()
                ' Single quotes in the old values are doubled so they can sit inside the SQL
                ' string literals.
                Mdl_数据库相关.CNmain.RunSql("select top 1 类别 from 类别 where 项目='" & Replace(oldcmd.Item("项目") & "", "'", "''") & "' and 类别='" & Replace(oldcmd.Item("类别") & "", "'", "''") & "' and 项目='" & Lbtype & "'", cmd)
                ' A new row is inserted only when the lookup returns no rows.
                If Not cmd.HasRows Then
                    ' 顺序 takes the old id and 类别层次 is copied as a Long. A null id or level makes
                    ' CLng throw, which ends the import through the Catch block.
                    Mdl_数据库相关.CNmain.RunSql("insert into 类别 (顺序,类别,类别层次,项目) values (" & CLng(oldcmd.Item("id")) & ",'" & OC_Str_Rules(oldcmd.Item("类别")) & "'," & CLng(oldcmd.Item("类别层次")) & ",'" & Lbtype & "')")
                End If

            Loop

            Return True
        Catch ex As Exception
            MessageBox.Show("导入" & Lbtype & "-类别信息失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(oldcmd) Then oldcmd.Close()
            If Not IsNothing(cmd) Then cmd.Close()
        End Try
    End Function

#End Region

#Region "其它字段----------------------------------------------------------------------------"
    ''' <summary>
    ''' Warehouses are stored as 类别 rows with 项目='仓库', each at level 1 and ordered by the old id.
    ''' Only those rows are cleared first.
    ''' </summary>
    Private Function IN_ck(ByVal olddb As MyDB) As Boolean
        Dim i As Integer = 0
        Dim oldcmd As OleDb.OleDbDataReader = Nothing
        Try
            Dim sqlstr As String = ""

            Mdl_数据库相关.CNmain.RunSql("delete * from 类别 where 项目='仓库'")
            olddb.RunSql("select count(*) as spnum from 仓库信息 ", oldcmd)
            oldcmd.Read()
            dr = dt.NewRow
            dr.Item("项目") = "导入仓库"
            dr.Item("总数") = oldcmd.Item("spnum")
            dr.Item("进度") = 0
            dt.Rows.Add(dr)
            dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)

            sqlstr = "select * from 仓库信息   "
            If Not IsNothing(oldcmd) Then oldcmd.Close()
            olddb.RunSql(sqlstr, oldcmd)

            Do While oldcmd.Read
                i = i + 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = i
                ' Unlike the customer and supplier imports, this loop calls DoEvents on every row.
                Application.DoEvents()

                ' Doubling single quotes keeps warehouse names that contain quotes from breaking
                ' the INSERT statement.
                Mdl_数据库相关.CNmain.RunSql("insert into 类别 (顺序,类别,类别层次,项目) values (" & CLng(oldcmd.Item("id")) & ",'" & Replace(oldcmd.Item("仓库") & "", "'", "''") & "',1,'仓库')")
            Loop

            Return True
        Catch ex As Exception
            MessageBox.Show("导入仓库信息失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(oldcmd) Then oldcmd.Close()
        End Try
    End Function
    ''' <summary>
    ''' Production steps become 类别 rows with 项目='生产工序' at level 1. They are read in old id order,
    ''' and that id is stored as 顺序.
    ''' </summary>
    Private Function IN_scgx(ByVal olddb As MyDB) As Boolean
        Dim i As Integer = 0
        Dim oldcmd As OleDb.OleDbDataReader = Nothing
        Try
            Dim sqlstr As String = ""

            Mdl_数据库相关.CNmain.RunSql("delete * from 类别 where 项目='生产工序'")
            olddb.RunSql("select count(*) as spnum from 工序信息 ", oldcmd)
            oldcmd.Read()
            dr = dt.NewRow
            dr.Item("项目") = "导入工序信息"
            dr.Item("总数") = oldcmd.Item("spnum")
            dr.Item("进度") = 0
            dt.Rows.Add(dr)
            dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)

            sqlstr = "select * from 工序信息 order by id  "
            If Not IsNothing(oldcmd) Then oldcmd.Close()
            olddb.RunSql(sqlstr, oldcmd)

            Do While oldcmd.Read
                i = i + 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = i
                Application.DoEvents()

                ' A null id makes CLng throw; the exception is reported as a failed production
                ' step import.
                Mdl_数据库相关.CNmain.RunSql("insert into 类别 (顺序,类别,类别层次,项目) values (" & CLng(oldcmd.Item("id")) & ",'" & Replace(oldcmd.Item("工序名称") & "", "'", "''") & "',1,'生产工序')")
            Loop

            Return True
        Catch ex As Exception
            MessageBox.Show("导入工序信息失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(oldcmd) Then oldcmd.Close()
        End Try
    End Function

#End Region

#End Region


End Class
