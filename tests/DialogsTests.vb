Imports lanrinia
Imports NPOI.HSSF.UserModel

Namespace lanrinia.Tests

    ''' <summary>
    ''' The lines a document imports (Class_MyInData) from each source, the formula and pinyin
    ''' helpers, and the named lists of frmlb, on a fresh copy of the program's empty data file.
    ''' </summary>
    Public Class DialogsTests
        Implements IDisposable

        ''' <summary>
        ''' Folder returned by TestUi.Fresh_Data, where the text and Excel import files are written.
        ''' </summary>
        Private ReadOnly Dir As String

        Public Sub New()

            TestUi.Guard()
            Dir = TestUi.Fresh_Data("dlg")
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose

            TestUi.Close_Forms()
            CNmain.Close()
        End Sub

        <Fact>
        Public Sub Txtfile_ReadsCodeAndQuantity_InTheDocumentsFirstLayout()
            Dim Fn As String = IO.Path.Combine(Dir, "in.txt")
            ' Three lines: P01 with a price, P02 with a quantity that is not a number, and P03
            ' with a code and quantity only.
            IO.File.WriteAllLines(Fn, New String() {"P01,2,9.5", "P02,x", "P03,4"})
            Dim D As New Class_MyInData
            Assert.True(D.InData_From_Txtfile("采购订单", Fn))
            ' IN_Rec_num holds the last index rather than the count, so three lines give 2. The
            ' same holds in the tests below: 2 lines give 1 and 1 line gives 0.
            Assert.Equal(2, D.IN_Rec_num)
            Assert.Equal(New String() {"P01", "P02", "P03"}, D.IN_spbh)
            ' P02's "x" is read as quantity 0, and the line is still kept.
            Assert.Equal(New Decimal() {2, 0, 4}, D.IN_SL)
            ' "编号,数量" is the purchase order's first layout: the price column is not taken.
            Assert.Equal(MyVal.Con_NotVal, D.IN_DJ(0))
            ' IN_Sou_Text keeps each line's original text.
            Assert.Equal("P02,x", D.IN_Sou_Text(1))
        End Sub

        <Fact>
        Public Sub Xlsfile_ReadsNamedColumns_SkipsRowsWithoutCode()
            Dim Fn As String = IO.Path.Combine(Dir, "in.xls")
            Dim Wb As New HSSFWorkbook
            Dim Sh = Wb.CreateSheet("Sheet1")
            ' The third row has no code and must be dropped, so P02 lands at index 1. Every cell
            ' is written as text, numbers included.
            Dim Rows()() As String = {New String() {"产品编号", "数量", "单价"}, New String() {"P01", "3", "12.5"}, New String() {"", "1", "1"}, New String() {"P02", "", "abc"}}
            For i As Integer = 0 To Rows.Length - 1
                Dim R = Sh.CreateRow(i)
                For j As Integer = 0 To Rows(i).Length - 1
                    R.CreateCell(j).SetCellValue(Rows(i)(j))
                Next
            Next
            Using Fs As New IO.FileStream(Fn, IO.FileMode.Create)
                Wb.Write(Fs)
            End Using
            Dim D As New Class_MyInData
            Assert.True(D.InData_From_Xlsfile("采购订单", Fn))
            Assert.Equal(1, D.IN_Rec_num)
            Assert.Equal(New String() {"P01", "P02"}, D.IN_spbh)
            Assert.Equal(3D, D.IN_SL(0))
            Assert.Equal(12.5D, D.IN_DJ(0))
            ' A blank quantity counts 0; a price that is not a number, or a column the sheet lacks, is not supplied.
            Assert.Equal(0D, D.IN_SL(1))
            Assert.Equal(MyVal.Con_NotVal, D.IN_DJ(1))
            Assert.Equal(MyVal.Con_NotVal, D.IN_ZK(0))
        End Sub

        <Fact>
        Public Sub Djbh_ReadsAnotherDocumentsHeaderAndLines()
            ' The header and two lines belong to 采购订单 CD01. A line with the same number under 销售订单
            ' must not be read, so only P01 and P02 come back.
            CNmain.RunSql("insert into 业务单据 (业务类型,单据编号,单位类型,单位编号,转入仓库,单据备注,日期) values ('采购订单','CD01','供应商','G01','内销','急',#2024-03-01#)")
            CNmain.RunSql("insert into 业务单据明细 (业务类型,单据编号,产品编号,数量,单价,折扣,税率,已入库数量,备注) values ('采购订单','CD01','P01',10,2.5,1,0.13,4,'a')")
            CNmain.RunSql("insert into 业务单据明细 (业务类型,单据编号,产品编号,数量,单价,折扣,税率,已入库数量,备注) values ('采购订单','CD01','P02',5,3,0.9,0,0,'')")
            CNmain.RunSql("insert into 业务单据明细 (业务类型,单据编号,产品编号,数量) values ('销售订单','CD01','X9',1)")
            Dim D As New Class_MyInData
            ' CD01 of 采购订单 is read for a 采购入库单. The header's 单位编号, 单位类型 and 转入仓库 come back in the
            ' IN_Ret_ fields.
            Assert.True(D.InData_From_Djbh("采购入库单", "采购订单", "CD01"))
            Assert.Equal(1, D.IN_Rec_num)
            Assert.Equal("采购订单", D.IN_Read_ywlx)
            Assert.Equal("CD01", D.IN_Ret_Djbh)
            Assert.Equal("G01", D.IN_Ret_Dwbh)
            Assert.Equal("供应商", D.IN_Ret_Dwlx)
            Assert.Equal("内销", D.IN_Ret_inck)
            Assert.Equal(New String() {"P01", "P02"}, D.IN_spbh)
            Assert.Equal(10D, D.IN_SL(0))
            Assert.Equal(2.5D, D.IN_DJ(0))
            Assert.Equal(0.9D, D.IN_ZK(1))
            Assert.Equal(0.13D, D.IN_SuiLi(0))
            Assert.Equal(4D, D.IN_Already_Rksl(0))
            Assert.Equal("a", D.IN_Mxbz(0))
        End Sub

        <Fact>
        Public Sub Zzqd_And_ScgxList_ReadTheStoredProductLists()
            CNmain.RunSql("insert into 产品组装表 (产品编号,组装产品编号,组装数量,备注) values ('CP','M1',2.5,'m')")
            CNmain.RunSql("insert into 产品组装表 (产品编号,组装产品编号,组装数量,备注) values ('CP','M2',1,'')")
            Dim D As New Class_MyInData
            ' Asking for 4 of CP gives 2.5 × 4 = 10 for M1 and 1 × 4 = 4 for M2.
            Assert.True(D.InData_From_Zzqd("CP", 4))
            Assert.Equal(New String() {"M1", "M2"}, D.IN_spbh)
            ' Each component's quantity per unit times the quantity asked for.
            Assert.Equal(New Decimal() {10, 4}, D.IN_SL)

            ' Both rows share the name 喷漆 but differ in 类型. Only the 生产工序 row Q1 is read, which
            ' leaves a single line at index 0.
            CNmain.RunSql("insert into 产品清单表 (名称,产品编号,数量,备注,类型) values ('喷漆','Q1',3,'',  '生产工序')")
            CNmain.RunSql("insert into 产品清单表 (名称,产品编号,数量,备注,类型) values ('喷漆','Q2',7,'', '组装清单')")
            Dim S As New Class_MyInData
            Assert.True(S.InData_From_scgx_cpqd("喷漆"))
            Assert.Equal(0, S.IN_Rec_num)
            Assert.Equal("Q1", S.IN_spbh(0))
            Assert.Equal(3D, S.IN_SL(0))
        End Sub

        <Fact>
        Public Sub CmpGs_WorksOutTheFormulasTypedIntoCells()
            ' Multiplication binds before addition: 12*3+4 = 40 and 1+2*3 = 7. × and ÷ are taken
            ' as * and /, and spaces are ignored, so " 5 ÷ 2 " is 2.5.
            Assert.Equal(40D, CmpGs("12*3+4"))
            Assert.Equal(20D, CmpGs("(100-20)/4"))
            Assert.Equal(-6D, CmpGs("-2×3"))
            Assert.Equal(7D, CmpGs("1+2*3"))
            Assert.Equal(2.5D, CmpGs(" 5 ÷ 2 "))
            ' Text that is not a formula comes back unchanged, so the number check rejects it.
            Assert.Equal("2*(3", CmpGs("2*(3"))
            Assert.Equal("abc", CmpGs("abc"))
        End Sub

        <Fact>
        Public Sub GetPy_GivesPinyinInitials()
            ' Latin letters and digits come through upper-cased, and the space in the second name
            ' is dropped.
            Assert.Equal("CPA1", MyProg.Mdl_公共子程序.Get_Py("产品a1"))
            Assert.Equal("ZGXZ", MyProg.Mdl_公共子程序.Get_Py("中国 新真"))
        End Sub

        <Fact>
        Public Sub Frmlb_SavedTree_IsOfferedToTheProductWindow()
            ' Names and levels are parallel lists, so 螺钉 at level 2 sits under 五金.
            Dim Names As New List(Of String) From {"五金", "螺钉", "电子"}
            Dim Levels As New List(Of Integer) From {1, 2, 1}
            Assert.True(frmlb.Save_List("产品类别", Names, Levels))
            Dim Lv As List(Of Integer) = Nothing
            Assert.Equal(Names, frmlb.Read_List("产品类别", Lv))
            Assert.Equal(Levels, Lv)
            ' Saving also refreshes SysVal_Splb_name, the list the product window offers.
            Assert.Contains("螺钉", SysVal_Splb_name)
        End Sub

        <Fact>
        Public Sub Frmlb_NodePickedAtOk_LandsInTheProductsClass()
            Assert.True(frmlb.Save_List("产品类别", New List(Of String) From {"五金", "螺钉"}, New List(Of Integer) From {1, 2}))
            Mdl_填充.SysVal_read()
            ' No restricted product right, which would lock the class box.
            OC_Curr_Gh_Qx = New String() {}
            ' The timer answers the category picker. It selects the first child of the first root,
            ' 螺钉, and presses OK.
            Using T As New Timer With {.Interval = 200}, F As New FrmDOC("", False)
                AddHandler T.Tick, Sub()
                                       ' ToArray copies the open forms first, because pressing OK
                                       ' changes Application.OpenForms.
                                       For Each L As frmlb In Application.OpenForms.OfType(Of frmlb)().ToArray
                                           L.TV.SelectedNode = L.TV.Nodes(0).Nodes(0)
                                           L.BtnOk.PerformClick()
                                       Next
                                   End Sub
                T.Start()
                F.Show()
                ' This opens frmlb. Once the timer has picked 螺钉, the window's class box must show
                ' it.
                F.BtnLb_GEt.PerformClick()
                Assert.Equal("螺钉", F.CmbLb.Text)
            End Using
        End Sub

        <Fact>
        Public Sub Serials_Stay_Open_When_Leaving_Is_Answered_No()
            CNmain.RunSql("insert into 序列号清单 (单据编号,产品编号,序列号) values ('D1','P1','SN1')")
            OC_Curr_Gh_Qx = MyYgxx.Mdl_相关函数_员工.Get_ALL_Qx_List()
            ' The answers are used in order: the first question gets No and the next gets Yes.
            Dim Answers As New Queue(Of String)(New String() {"No", "Yes"})
            Dim Open_After_No As Boolean
            Using T As New Timer With {.Interval = 300}, F As New frminput_xlh("D1", "P1")
                AddHandler T.Tick, Sub()
                                       ' Any modal form other than the serial window is taken as
                                       ' the question box. Its button is matched by text with the
                                       ' & marker removed.
                                       Dim Box As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x IsNot F AndAlso x.Modal)
                                       If Box IsNot Nothing Then
                                           Dim Answer As String = Answers.Dequeue()
                                           Box.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = Answer).PerformClick()
                                       ElseIf F.Visible AndAlso Answers.Count > 0 Then
                                           ' One answer left means No has been used and the window
                                           ' is still open, which is what the test checks.
                                           If Answers.Count = 1 Then Open_After_No = True
                                           ' BeginInvoke queues the click to run after this tick
                                           ' handler returns, so the question that close raises is
                                           ' shown outside the handler.
                                           F.BeginInvoke(New MethodInvoker(AddressOf F.btnclose.PerformClick))
                                       End If
                                   End Sub
                T.Start()
                ' ShowDialog returns once the Yes answer lets the window close.
                F.ShowDialog()
            End Using
            Assert.True(Open_After_No)
        End Sub
    End Class
End Namespace
