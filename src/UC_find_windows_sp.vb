''' <summary>
''' The product find panel of the find, list and report windows. Get_SQLstr turns its fields into
''' a where body (without "where") on [产品信息]; Enter in a field raises KeyDown, on which the
''' windows run their query, and Cur_Focus_Object is the field the focus goes back to.
''' </summary>
Public Class UC_find_windows_sp
    ''' <summary>
    ''' Get_SQLstr reads the state conditions only while this is True, so values left in the hidden
    ''' panel never filter the query.
    ''' </summary>
    Private _Disp_State_Flag As Boolean = False
    Private _Cur_Focus_Object As Control = Nothing

    Public Sub New()
        InitializeComponent()
        ' Get_SQLstr matches these texts literally in its Select Case, so any change here must be
        ' made there too; index 0 "所有" adds no condition.
        cmbstate_stop.Items.AddRange(New String() {"所有", "未停用", "已停用"})
        cmbstate_kc.Items.AddRange(New String() {"所有", "有库存", "无库存", "低于库存下限", "高于库存上限"})
        cmbstate_zzsp.Items.AddRange(New String() {"所有", "组装产品", "非组装产品"})
        cmbstate_stop.SelectedIndex = 0 : cmbstate_kc.SelectedIndex = 0 : cmbstate_zzsp.SelectedIndex = 0
        ' The date ranges default to one month back up to today, and they count only when their
        ' check boxes are ticked.
        DTPCreat_rq1.Value = Today.AddMonths(-1) : DTPCreat_rq2.Value = Today
        DTPChg_rq1.Value = Today.AddMonths(-1) : DTPChg_rq2.Value = Today
        Pan_state.Visible = False
        ' Uc_Gys1.cmbgys is the inner combo of the supplier picker, so Enter there also raises
        ' KeyDown and records the focus.
        For Each Ctl As Control In New Control() {Txtcpbh, Txtfzbh, TxtCpmc, TxtGgxh, CmbLb, cmbqtsx, cmbpp, cmbcd, Cmbhjh, cmbzjlb, Uc_Gys1.cmbgys, TxtXlh,
                                                  cmbstate_stop, cmbstate_kc, cmbstate_zzsp, DTPCreat_rq1, DTPCreat_rq2, DTPChg_rq1, DTPChg_rq2}
            AddHandler Ctl.Enter, AddressOf Field_Enter
            AddHandler Ctl.KeyDown, AddressOf Field_KeyDown
        Next
    End Sub

    ''' <summary>Shows the state conditions (stopped, stock, assembly, dates) below the others.</summary>
    <System.ComponentModel.DefaultValue(False)>
    Public Property Disp_State_Flag As Boolean
        Get
            Return _Disp_State_Flag
        End Get
        Set(ByVal value As Boolean)
            _Disp_State_Flag = value
            Pan_state.Visible = value
            lbstate.Text = IIf(value, "更多条件 ▲", "更多条件 ▼")
            ' When folded, the height ends at Pan_state's top, cutting the panel off; when shown,
            ' it reaches the panel's bottom.
            Me.Height = Pan_state.Top + IIf(value, Pan_state.Height, 0)
        End Set
    End Property

    ''' <summary>The field that last had the focus.</summary>
    <System.ComponentModel.Browsable(False)>
    Public Property Cur_Focus_Object As Control
        Get
            Return _Cur_Focus_Object
        End Get
        Set(ByVal value As Control)
            _Cur_Focus_Object = value
        End Set
    End Property

    Private Sub Field_Enter(ByVal sender As Object, ByVal e As EventArgs)
        _Cur_Focus_Object = CType(sender, Control)
    End Sub

    Private Sub Field_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            OnKeyDown(e)
        End If
    End Sub

    Private Sub lbstate_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lbstate.LinkClicked
        Disp_State_Flag = Not Disp_State_Flag
    End Sub

    Private Sub UC_find_windows_sp_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Running the stored flag through the setter on Load brings the panel's visibility, the
        ' link text and the height in line with a value set before loading.
        Disp_State_Flag = _Disp_State_Flag
    End Sub

    Private Shared Function Q(ByVal s As String) As String
        Return s.Trim.Replace("'", "''")
    End Function

    ''' <summary>The where body of the filled fields, on [产品信息]; "" when none is filled.</summary>
    Public Function Get_SQLstr() As String
        ' The [产品信息]. prefix keeps column names unambiguous if the body is placed in a query that
        ' joins other tables.
        Const T As String = "[产品信息]."
        Dim W As New List(Of String)
        If Txtcpbh.Text.Trim <> "" Then
            ' A ticked check box gives a contains match, otherwise an exact one; " A01 " becomes
            ' [产品信息].[产品编号] like '%A01%' or [产品信息].[产品编号] ='A01'.
            W.Add(T & "[产品编号] " & IIf(chkFind_SPbh_mhcz.Checked, "like '%" & Q(Txtcpbh.Text) & "%'", "='" & Q(Txtcpbh.Text) & "'"))
        End If
        If Txtfzbh.Text.Trim <> "" Then
            Dim C As String = IIf(chkFind_Fzbh_mhcz.Checked, "like '%" & Q(Txtfzbh.Text) & "%'", "='" & Q(Txtfzbh.Text) & "'")
            ' The same match is tried on either auxiliary number, and the parentheses keep the
            ' "or" as one term inside the outer "and".
            W.Add("(" & T & "[辅助编号1] " & C & " or " & T & "[辅助编号2] " & C & ")")
        End If
        If TxtCpmc.Text.Trim <> "" Then
            Dim S As String = "(" & T & "[产品名称] like '%" & Q(TxtCpmc.Text) & "%'"
            ' With chkFind_py ticked, the name text is also matched against the pinyin code.
            If chkFind_py.Checked Then S &= " or " & T & "[拼音编号] like '%" & Q(TxtCpmc.Text) & "%'"
            W.Add(S & ")")
        End If
        If TxtGgxh.Text.Trim <> "" Then W.Add(T & "[规格型号] like '%" & Q(TxtGgxh.Text) & "%'")
        If CmbLb.Text.Trim <> "" Then
            If Chkinsublb.Checked Then
                ' The result of OC_Get_lb_Son for the category and type "产品类别" is placed inside
                ' the in (...) list.
                W.Add(T & "[类别] in (" & OC_Get_lb_Son(Q(CmbLb.Text), "产品类别") & ")")
            Else
                W.Add(T & "[类别]='" & Q(CmbLb.Text) & "'")
            End If
        End If
        If cmbqtsx.Text.Trim <> "" Then W.Add(T & "[其它属性]='" & Q(cmbqtsx.Text) & "'")
        If cmbpp.Text.Trim <> "" Then W.Add(T & "[品牌]='" & Q(cmbpp.Text) & "'")
        If cmbcd.Text.Trim <> "" Then W.Add(T & "[产地]='" & Q(cmbcd.Text) & "'")
        If Cmbhjh.Text.Trim <> "" Then W.Add(T & "[货架号]='" & Q(Cmbhjh.Text) & "'")
        If cmbzjlb.Text.Trim <> "" Then W.Add(T & "[质检类别]='" & Q(cmbzjlb.Text) & "'")
        If Uc_Gys1.cmbgys.Text.Trim <> "" Then
            Dim Mc As String = Uc_Gys1.Getmc()
            ' Uses the name that Getmc gives, falling back to the typed text when Getmc returns
            ' "".
            If Mc = "" Then Mc = Uc_Gys1.cmbgys.Text
            W.Add(T & "[供应商]='" & Q(Mc) & "'")
        End If
        ' A serial number counts only while PanXLH is visible, and it selects products that have a
        ' matching row in [序列号清单].
        If PanXLH.Visible AndAlso TxtXlh.Text.Trim <> "" Then
            W.Add(T & "[产品编号] in (select [产品编号] from [序列号清单] where [序列号] like '%" & Q(TxtXlh.Text) & "%')")
        End If
        If _Disp_State_Flag Then
            Select Case cmbstate_stop.Text
                Case "未停用" : W.Add(T & "[停用]=false")
                Case "已停用" : W.Add(T & "[停用]=true")
            End Select
            Select Case cmbstate_kc.Text
                Case "有库存" : W.Add(T & "[数量]>0")
                Case "无库存" : W.Add(T & "[数量]<=0")
                Case "低于库存下限" : W.Add(T & "[数量]<" & T & "[库存下限]")
                ' An upper limit of 0 counts as no limit: 数量 12 with 库存上限 10 matches, while 库存上限 0
                ' never matches.
                Case "高于库存上限" : W.Add("(" & T & "[库存上限]>0 and " & T & "[数量]>" & T & "[库存上限])")
            End Select
            Select Case cmbstate_zzsp.Text
                Case "组装产品" : W.Add(T & "[组装]=true")
                Case "非组装产品" : W.Add(T & "[组装]=false")
            End Select
            If ChkCreatSj.Checked Then W.Add(Date_Between(T & "[建档时间]", DTPCreat_rq1.Value, DTPCreat_rq2.Value))
            If ChkChgSj.Checked Then W.Add(Date_Between(T & "[最后变更时间]", DTPChg_rq1.Value, DTPChg_rq2.Value))
        End If
        ' Filled fields join with " and "; an exact 产品编号 A01 and 品牌 X give "[产品信息].[产品编号] ='A01'
        ' and [产品信息].[品牌]='X'", and no filled field gives "".
        Return String.Join(" and ", W.ToArray)
    End Function

    ' Whole days: from the first day's start up to the end of the last.
    Friend Shared Function Date_Between(ByVal Col As String, ByVal D1 As Date, ByVal D2 As Date) As String
        ' Times of day are dropped, and the end bound is the start of the day after D2 with "<".
        ' So D1 at 10:30 and D2 two days later cover three whole days.
        Return "(" & Col & ">=###" & D1.Date.ToString(OC_format_DateTime) & "### and " & Col & "<###" & D2.Date.AddDays(1).ToString(OC_format_DateTime) & "###)"
    End Function
End Class
