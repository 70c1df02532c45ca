Imports lanrinia

Namespace lanrinia.Tests

    ''' <summary>
    ''' Base data jobs (products, assembly lists, customers, suppliers) run through the classes
    ''' the windows call, each on a fresh copy of the program's empty data file.
    ''' </summary>
    Public Class BaseDataTests
        Implements IDisposable

        ''' <summary>
        ''' Folder returned by TestUi.Fresh_Data for this test object; the import tests write their
        ''' spreadsheets into it.
        ''' </summary>
        Private ReadOnly Dir As String
        ''' <summary>
        ''' While started, it ticks every 200 ms and answers whatever form the code under test has
        ''' opened, so no person has to click anything.
        ''' </summary>
        Private ReadOnly Closer As New Timer With {.Interval = 200}
        ''' <summary>
        ''' This is the path the tick handler types into a file-select dialog. Import tests set it
        ''' before calling In_cp_zzgx, and it stays empty until they do.
        ''' </summary>
        Private Import_File As String = ""

        Public Sub New()

            TestUi.Guard()
            Dir = TestUi.Fresh_Data("base")
            ' Sets the warehouse list to one name, the same warehouse that SP_Set_QCSL uses in the
            ' first test.
            SysVal_Ck_Info = New String() {"主仓库"}
            ' Gives the current user the full list of rights from Get_ALL_Qx_List, so the tests
            ' run with every right.
            OC_Curr_Gh_Qx = MyYgxx.Mdl_相关函数_员工.Get_ALL_Qx_List()
            ' The classes report results in message boxes; they are closed as they open.
            AddHandler Closer.Tick, Sub()
                                        For Each f As Form In Application.OpenForms
                                            ' A file-select dialog is filled with Import_File and
                                            ' confirmed rather than closed, so In_cp_zzgx reads
                                            ' the spreadsheet the test has just written.
                                            If TypeOf f Is FrmFrom_Select_file Then
                                                CType(f, FrmFrom_Select_file).TxtPath_Filename.Text = Import_File
                                                ' Only one form is handled per tick. Leaving the
                                                ' loop at once avoids going on through
                                                ' Application.OpenForms after confirming or closing
                                                ' a form has changed it.
                                                CType(f, FrmFrom_Select_file).BtnOk.PerformClick() : Exit For
                                            End If
                                            ' Closing any other modal form ends its ShowDialog
                                            ' call, so the code under test goes on.
                                            If f.Modal Then f.Close() : Exit For
                                        Next
                                    End Sub
            Closer.Start()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose

            ' Leftover forms are closed first, then the dialog handler is stopped and the shared
            ' CNmain connection is closed.
            TestUi.Close_Forms()
            Closer.Stop()
            CNmain.Close()
        End Sub

        ''' <summary>
        ''' Adds a product with code Bh, name "产品" &amp; Bh, a unit and a category, and fails the
        ''' test at once if SP_Add refuses it. It returns the Class_SP, which still holds that
        ''' record in Spxx.
        ''' </summary>
        Private Shared Function Add_Sp(ByVal Bh As String) As Class_SP
            Dim SP As New Class_SP
            SP.SP_Init(SP.Spxx)
            SP.Spxx.Cpbh = Bh : SP.Spxx.Cpmc = "产品" & Bh : SP.Spxx.Dw = "个" : SP.Spxx.Lb = "配件"
            Assert.True(SP.SP_Add("新增"))
            Return SP
        End Function

        <Fact>
        Public Sub Product_Add_Find_Delete_And_Refuse_When_Stock_Moved()
            Dim SP = Add_Sp("T1")
            Add_Sp("T2")
            ' SP still holds T1 from Add_Sp, so adding it a second time must be refused.
            Assert.False(SP.SP_Add("新增"))
            Assert.True(SP.SP_Read("T1", False))
            Assert.Equal("产品T1", SP.Spxx.Cpmc)

            ' An opening-balance stock document for T2 keeps it from being deleted.
            Assert.True(SP.SP_Set_QCSL("T2", "主仓库", 5, True))
            Assert.False(SP.SP_Del(New String() {"T2"}))
            Assert.True(SP.is_Exist_Spbh("T2"))

            ' T1 has no stock document, so it deletes and is then no longer found.
            Assert.True(SP.SP_Del(New String() {"T1"}))
            Assert.False(SP.is_Exist_Spbh("T1"))
        End Sub

        <Fact>
        Public Sub Product_With_A_Second_Unit_Needs_A_Ratio_Above_Zero()
            Dim SP As New Class_SP
            SP.SP_Init(SP.Spxx)
            SP.Spxx.Cpbh = "T1" : SP.Spxx.Cpmc = "产品T1" : SP.Spxx.Dw = "个" : SP.Spxx.Lb = "配件"
            ' A second unit with ratio 0 must be refused on add and on change. The add case then
            ' checks that T1 was not stored.
            SP.Spxx.Dw2 = "箱" : SP.Spxx.Dw2_Hs = 0
            Assert.False(SP.SP_Add("新增"))
            Assert.False(SP.is_Exist_Spbh("T1"))

            SP = Add_Sp("T2")
            SP.Spxx.Dw2 = "箱" : SP.Spxx.Dw2_Hs = 0
            Assert.False(SP.SP_Chg("T2", "更改"))
            ' Reading T2 back shows an empty second unit, so the refused SP_Chg wrote nothing of
            ' the change.
            Assert.True(SP.SP_Read("T2", False))
            Assert.Equal("", SP.Spxx.Dw2)
        End Sub

        <Fact>
        Public Sub Customer_Price_With_A_Quote_In_Its_Remark_Is_Kept_When_The_Product_Changes()
            Dim SP = Add_Sp("T1")
            ' Fills the first customer-price row for customer C1 at 11, with an apostrophe in its
            ' remark, then changes the product. Get_kh_dj must still return 11, so the quote must
            ' not stop the price being saved.
            SP.Xsjg(0).Cpbh = "T1" : SP.Xsjg(0).Dwlx_Dwbh = "C1" : SP.Xsjg(0).Dj = 11D
            SP.Xsjg(0).Rq_Str = "2026-01-05" : SP.Xsjg(0).Bz = "老客户's 价"
            Assert.True(SP.SP_Chg("T1", "更改"))
            Dim Dj As Decimal, Sl As Decimal
            Assert.True(SP.Get_kh_dj("T1", "C1", Dj, Sl))
            Assert.Equal(11D, Dj)
        End Sub

        <Fact>
        Public Sub Disabled_Product_Is_Not_Found_By_Its_Auxiliary_Code()
            Dim SP As New Class_SP
            For Each Bh As String In New String() {"T1", "T2"}
                SP.SP_Init(SP.Spxx)
                SP.Spxx.Cpbh = Bh : SP.Spxx.Cpmc = "产品" & Bh : SP.Spxx.Dw = "个" : SP.Spxx.Lb = "配件"
                ' Stop_Flag is True only for T1, so of the two products only T1 is stopped.
                SP.Spxx.Fzbh1 = "F" & Bh : SP.Spxx.Stop_Flag = (Bh = "T1")
                Assert.True(SP.SP_Add("新增"))
            Next
            Dim Table As New Class_Ywdj_Table
            ' The auxiliary code FT2 gives the code T2 as the first element. FT1 belongs to the
            ' stopped T1 and must give Nothing, not an empty result.
            Assert.Equal("T2", Table.Get_Sp_Cpbh("FT2", "", True)(0))
            Assert.Null(Table.Get_Sp_Cpbh("FT1", "", True))
        End Sub

        <Fact>
        Public Sub Product_Window_Adds_Then_Changes_Price_And_Keeps_Customer_Price()
            ' Reads the system values before the product window is built.
            Mdl_填充.SysVal_read()
            Dim Kh As New Class_Kh
            Kh.Khxx.Khbh = "C1" : Kh.Khxx.Khmc = "客户一"
            Assert.True(Kh.KH_Add("新增"))
            Using F As New FrmDOC("", False)
                ' The window starts in add mode, its boxes are filled and Add is pressed. W1 is
                ' then reloaded, its selling price is raised to 15 and a C1 row is added before
                ' Change is pressed.
                Assert.True(F.Set_Window_Work_State("新增"))
                F.Show()
                F.TxtCpbh.Text = "W1" : F.Txtcpmc.Text = "窗口品" : F.CmbLb.Text = "配件" : F.CmbDw.Text = "个" : F.Txtxsj.Text = "12.5"
                F.BtnAdd.PerformClick()
                ' Load_Spxx refreshes the window from the stored W1, so the change starts from
                ' what Add saved.
                F.Load_Spxx("W1", True)
                F.Txtxsj.Text = "15"
                ' The row goes straight into the DataTable bound to DGVkhjg. The column names must
                ' match that table's columns, or the DataRow assignments throw.
                Dim Khjg As DataTable = CType(F.DGVkhjg.DataSource, DataTable)
                Dim R As DataRow = Khjg.NewRow
                R("客户编号") = "C1" : R("客户") = "客户一" : R("单价") = 11D : R("税率") = 0D : R("备注") = ""
                Khjg.Rows.Add(R)
                ' Switches the window from add mode to change mode before Change is pressed.
                F.Set_Window_Work_State("更改")
                F.BtnChg.PerformClick()
            End Using
            ' A fresh Class_SP confirms that the new price 15 and C1's own price 11 were both
            ' stored after the window closed.
            Dim SP As New Class_SP
            Assert.True(SP.SP_Read("W1", False))
            Assert.Equal(15D, SP.Spxx.Xsj)
            Dim Dj As Decimal, Sl As Decimal
            Assert.True(SP.Get_kh_dj("W1", "C1", Dj, Sl))
            Assert.Equal(11D, Dj)
        End Sub

        <Fact>
        Public Sub Assembly_List_Of_Two_Parts_Is_Saved_And_Marks_The_Kit()
            Add_Sp("K1") : Add_Sp("P1") : Add_Sp("P2")
            Using F As New frmDOC_Zzsq("", "K1")
                ' The list passes P1 twice and the kit K1 itself. The saved list is expected to
                ' hold 2 rows, so the duplicate and the kit are left out, and saving sets
                ' Zzsp_Flag on K1.
                F.Add_Parts(New String() {"P1", "P2", "K1", "P1"})
                Assert.True(F.Save())
            End Using
            Dim T As DataTable = frmDOC_Zzsq.Load_Zzqd_Table("K1")
            Assert.Equal(2, T.Rows.Count)
            Dim SP As New Class_SP
            Assert.True(SP.SP_Read("K1", False))
            Assert.True(SP.Spxx.Zzsp_Flag)
        End Sub

        <Fact>
        Public Sub Assembly_Import_From_Excel_Refuses_A_Missing_Part_And_Takes_A_Good_File()
            Add_Sp("K1") : Add_Sp("P1") : Add_Sp("P2")
            Dim T As New DataTable
            ' These are the four column headings the import sheet carries.
            For Each c As String In New String() {"成品产品编号", "配件产品编号", "组装率", "备注"}
                T.Columns.Add(c)
            Next
            ' The second row names PX, which was never added. The whole import must fail and leave
            ' K1 with no rows, so the good first row is not kept either.
            T.Rows.Add("K1", "P1", "2", "") : T.Rows.Add("K1", "PX", "1", "")
            Import_File = IO.Path.Combine(Dir, "bad.xls")
            ' Used here to write T out as the .xls file at Import_File, which the dialog handler
            ' then hands to In_cp_zzgx.
            ExcelProc.Mdl_npoi.ReadDataTableToExcel(T, "", Import_File)
            Assert.False(New Class_SP().In_cp_zzgx())
            Assert.Equal(0, frmDOC_Zzsq.Load_Zzqd_Table("K1").Rows.Count)

            ' Putting the existing P2 in place of PX and writing a new file lets both rows import.
            T.Rows(1)("配件产品编号") = "P2"
            Import_File = IO.Path.Combine(Dir, "good.xls")
            ExcelProc.Mdl_npoi.ReadDataTableToExcel(T, "", Import_File)
            Assert.True(New Class_SP().In_cp_zzgx())
            Assert.Equal(2, frmDOC_Zzsq.Load_Zzqd_Table("K1").Rows.Count)
        End Sub

        <Fact>
        Public Sub Assembly_Import_Reads_A_Sheet_Whose_Table_Starts_In_Column_B()
            Add_Sp("K1") : Add_Sp("P1")
            Dim Wb As New NPOI.HSSF.UserModel.HSSFWorkbook
            Dim Sh = Wb.CreateSheet()
            ' Row 0 holds the headings and row 1 holds one line.
            Dim Cells()() As String = {New String() {"成品产品编号", "配件产品编号", "组装率", "备注"}, New String() {"K1", "P1", "2", ""}}
            For r As Integer = 0 To 1
                Dim Row = Sh.CreateRow(r)
                For c As Integer = 0 To 3
                    ' Each cell is placed one column to the right (c + 1), so column A stays empty
                    ' and the table starts in column B.
                    Row.CreateCell(c + 1).SetCellValue(Cells(r)(c))
                Next
            Next
            Import_File = IO.Path.Combine(Dir, "from_b.xls")
            ' The workbook is written directly with NPOI so the empty first column is kept exactly
            ' as laid out.
            Using Fs As New IO.FileStream(Import_File, IO.FileMode.Create)
                Wb.Write(Fs)
            End Using
            Assert.True(New Class_SP().In_cp_zzgx())
            Assert.Equal(1, frmDOC_Zzsq.Load_Zzqd_Table("K1").Rows.Count)
        End Sub

        <Fact>
        Public Sub Customer_Add_Find_And_Refuse_Duplicate()
            Dim Kh As New Class_Kh
            Kh.Khxx.Khbh = "C1" : Kh.Khxx.Khmc = "客户一"
            Assert.True(Kh.KH_Add("新增"))
            ' The same code C1 a second time is refused.
            Assert.False(Kh.KH_Add("新增"))
            Dim Kh2 As New Class_Kh
            ' With an empty first argument, the customer is found by the name 客户一, and the
            ' expected code is C1.
            Assert.True(Kh2.KH_Read("", "客户一"))
            Assert.Equal("C1", Kh2.Khxx.Khbh)
        End Sub

        <Fact>
        Public Sub Supplier_Add_Find_And_Delete()
            Dim Gys As New Class_GYS
            Gys.Gysxx.gysbh = "S1" : Gys.Gysxx.gysmc = "供应商一"
            Assert.True(Gys.Gys_Add("新增"))
            ' The supplier is found by name after the add. After Gys_Del by code,
            ' Check_Exist_Gysbh must report S1 gone.
            Assert.True(Gys.Check_Exist_Gysmc("供应商一"))
            Assert.True(Gys.Gys_Del(New String() {"S1"}))
            Assert.False(Gys.Check_Exist_Gysbh("S1"))
        End Sub
    End Class
End Namespace
