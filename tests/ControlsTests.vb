Imports lanrinia
Imports lanrinia.MyRunTimes

Namespace lanrinia.Tests

    ''' <summary>
    ''' The shared controls on a fresh copy of the program's empty data file: the product find
    ''' panel's where clause, the supplier picker, a document's pictures and a grid's kept layout.
    ''' </summary>
    Public Class ControlsTests
        Implements IDisposable

        ''' <summary>
        ''' Temporary folder unique to each test object (a GUID without hyphens) that holds copies
        ''' of the two data files.
        ''' </summary>
        Private ReadOnly Dir As String

        Public Sub New()

            TestUi.Guard()
            ' The base directory of the running test assembly, where kcdb_emp.mdb and
            ' col_order.mdb are copied from.
            Dim Exe_Dir As String = AppDomain.CurrentDomain.BaseDirectory
            Dir = IO.Path.Combine(IO.Path.GetTempPath(), "lanrinia_ctl_" & Guid.NewGuid.ToString("N"))
            IO.Directory.CreateDirectory(Dir)
            ' The empty database is copied as kcdb.mdb, so each test object starts from an
            ' unchanged file and never writes the shipped one.
            IO.File.Copy(IO.Path.Combine(Exe_Dir, "kcdb_emp.mdb"), IO.Path.Combine(Dir, "kcdb.mdb"))
            IO.File.Copy(IO.Path.Combine(Exe_Dir, "col_order.mdb"), IO.Path.Combine(Dir, "col_order.mdb"))
            ' Points the grid layout settings at the copy, so frmDgvMenu and Class_Col_Order in
            ' the last test write and read there.
            MyVal.Mdl_全局常量.Col_Order_Fn = IO.Path.Combine(Dir, "col_order.mdb")
            LOC_Str_DbType = "access"
            CNmain.OpenDb("access", IO.Path.Combine(Dir, "kcdb.mdb"), "", Mdb_Pass, "")
            ' Sets the flag for rights over all suppliers before the supplier picker is used.
            OC_Curr_Gh_Gysqx_ALL_Flag = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose

            TestUi.Close_Forms()
            CNmain.Close()
        End Sub

        ''' <summary>
        ''' Runs the panel's where text against 产品信息 and returns the matching codes in order, joined
        ''' by commas, for example "A1,A2". An empty where lists every product.
        ''' </summary>
        Private Shared Function Codes(ByVal Where As String) As String
            Dim Ds As DataSet = Nothing
            CNmain.RunSql("select 产品编号 from 产品信息" & IIf(Where = "", "", " where " & Where) & " order by 产品编号", Ds)
            Return String.Join(",", Ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
        End Function

        <Fact>
        Public Sub Product_Find_Panel_Filters_By_Name_Code_And_Category_With_Its_Sub_Categories()
            CNmain.RunSql("delete from [类别] where 项目='产品类别'")
            ' 螺钉 sits at level 2 right after 五金 at level 1, so it is a sub-category of 五金. 电子 is a
            ' separate level-1 category.
            CNmain.RunSql("insert into [类别] (顺序,类别,类别层次,项目) values (1,'五金',1,'产品类别'),(2,'螺钉',2,'产品类别'),(3,'电子',1,'产品类别')")
            For Each P As String() In {New String() {"A1", "十字螺钉", "螺钉"}, New String() {"A2", "扳手", "五金"}, New String() {"B1", "电阻", "电子"}}
                CNmain.RunSql("insert into 产品信息 (产品编号,产品名称,类别,停用) values ('" & P(0) & "','" & P(1) & "','" & P(2) & "',false)")
            Next
            Dim Uc As New UC_find_windows_sp
            Assert.Equal("", Uc.Get_SQLstr())
            Uc.TxtCpmc.Text = "螺"
            Assert.Equal("A1", Codes(Uc.Get_SQLstr()))
            Uc.TxtCpmc.Text = ""
            ' With sub-categories included, 五金 finds A1 (category 螺钉) and A2. Unchecking
            ' Chkinsublb leaves only A2.
            Uc.CmbLb.Text = "五金"
            Assert.Equal("A1,A2", Codes(Uc.Get_SQLstr()))
            Uc.Chkinsublb.Checked = False
            Assert.Equal("A2", Codes(Uc.Get_SQLstr()))
            Uc.CmbLb.Text = ""
            ' Without chkFind_SPbh_mhcz, the code "A" matches no product. With it checked, "A"
            ' matches A1 and A2 but not B1.
            Uc.Txtcpbh.Text = "A"
            Assert.Equal("", Codes(Uc.Get_SQLstr()))
            Uc.chkFind_SPbh_mhcz.Checked = True
            Assert.Equal("A1,A2", Codes(Uc.Get_SQLstr()))
            ' The state conditions count only while their panel is shown.
            CNmain.RunSql("update 产品信息 set 停用=true where 产品编号='A2'")
            ' 未停用 has no effect while Disp_State_Flag is False. Once it is True, the just-stopped
            ' A2 drops out.
            Uc.cmbstate_stop.Text = "未停用"
            Assert.Equal("A1,A2", Codes(Uc.Get_SQLstr()))
            Uc.Disp_State_Flag = True
            Assert.Equal("A1", Codes(Uc.Get_SQLstr()))
        End Sub

        <Fact>
        Public Sub Supplier_Picker_Takes_A_Number_Or_A_Name_And_Knows_An_Unknown_One()
            CNmain.RunSql("insert into 供应商信息 (供应商编号,供应商,停用) values ('G01','东方五金',false)")
            SysVal_read("供应商")
            Dim Uc As New Uc_Gys
            Uc.Fill_Val()
            Uc.SetBh("G01")
            Assert.Equal("东方五金", Uc.cmbgys.Text)
            Assert.True(Uc.Check_gys_Exist())
            ' The lowercase "g01" still gives G01 and its name, so the picker matches the code
            ' without regard to case.
            Uc.cmbgys.Text = "g01"
            Assert.Equal("G01", Uc.GetBh())
            Assert.Equal("东方五金", Uc.Getmc())
            ' An unknown code gives False, an empty name, and an empty box after SetBh.
            Uc.cmbgys.Text = "G99"
            Assert.False(Uc.Check_gys_Exist())
            Assert.Equal("", Uc.Getmc())
            Uc.SetBh("G99")
            Assert.Equal("", Uc.cmbgys.Text)
        End Sub

        <Fact>
        Public Sub Document_Pictures_Come_Back_With_The_Document()
            ' A real 4×3 PNG is built in memory so there is one valid picture.
            Dim Ms As New IO.MemoryStream
            Using Bmp As New System.Drawing.Bitmap(4, 3)
                Bmp.Save(Ms, System.Drawing.Imaging.ImageFormat.Png)
            End Using
            Dim Uc As New UC_ywdj_pic_list
            Uc.Add_Pic("a.png", Ms.ToArray)
            Uc.Add_Pic("b.txt", New Byte() {1, 2, 3})   ' not a picture: left out
            ' Saved under 采购订单 and CD000001. Loading the same number under 销售订单 returns nothing,
            ' so the business type and the number together select the pictures.
            Assert.True(Global.lanrinia.ywdj_pic.ywdj_pic.ywdj_save("采购订单", "CD000001", Uc))
            Dim Uc2 As New UC_ywdj_pic_list
            Global.lanrinia.ywdj_pic.ywdj_pic.load_ywdj_pic("采购订单", "CD000001", Uc2)
            Assert.Equal(New String() {"a.png"}, Uc2.Pic_Names.ToArray)
            Global.lanrinia.ywdj_pic.ywdj_pic.load_ywdj_pic("销售订单", "CD000001", Uc2)
            ' The second load empties Uc2's list instead of adding to it.
            Assert.Empty(Uc2.Pic_Names)
        End Sub

        <Fact>
        Public Sub Grid_Settings_Menu_Keeps_A_Hidden_Column_For_The_Next_Time()
            Dim Dgv As New DataGridView
            Dgv.Columns.Add("产品编号", "产品编号") : Dgv.Columns.Add("单价", "单价")
            Dgv.Columns("单价").Visible = False
            ' Showing and closing the menu stores the grid's layout under "frmtest.DGV". A new
            ' grid with the same columns and key then reads 单价 back as hidden.
            Dim Menu As New frmDgvMenu(Nothing, Dgv, "frmtest.DGV")
            Menu.Show() : Menu.Close()
            Dim Dgv2 As New DataGridView
            Dgv2.Columns.Add("产品编号", "产品编号") : Dgv2.Columns.Add("单价", "单价")
            Call New Class_Col_Order(Dgv2, "frmtest.DGV").Read_table_dispmode()
            Assert.True(Dgv2.Columns("产品编号").Visible)
            Assert.False(Dgv2.Columns("单价").Visible)
        End Sub
    End Class
End Namespace
