''' <summary>
''' A settings window that closes itself at construction when the 系统设置 permission check fails, and
''' reloads company and system info when loaded. Every button in panitem goes through one click
''' handler, which highlights that button, builds the matching settings form and hosts it inside
''' panset through Add_Frm_To_Set. Set_CurFrm opens a page from code by replaying that click. CurFrm
''' keeps the hosted form so panset resizes can be passed on to it.
''' </summary>
Public Class frmset
    Dim CurFrm As Form

    Public Sub New()
        InitializeComponent()
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("系统设置", True, "") = False Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    Private Sub frmset_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Mdl_读系统表.read_gsxx()
        Mdl_读系统表.Read_sysinfo()
    End Sub

    Public Sub Set_CurFrm(ByVal btnName As Button)
        ' The button must sit in panitem, because Set_Btn_BackColor finds it there by name.
        btnygxx_Click(btnName, Nothing)
    End Sub
    Private Sub btnygxx_Click(sender As Object, e As EventArgs) Handles btnexit.Click, btnPara.Click, btnset_sendmessage.Click, btndb.Click, btnsql.Click, btndjbh.Click, btndjzt.Click
        Dim btn As Button = CType(sender, Button)
        Dim btnName As String = btn.Name
        Set_Btn_BackColor(btnName)

        Select Case btnName
            Case btnset_sendmessage.Name
                CurFrm = New frmset_sendmessage
                Add_Frm_To_Set(CurFrm)
            Case btndjbh.Name
                CurFrm = New frmset_ywdjbh
                Add_Frm_To_Set(CurFrm)

            Case btndb.Name
                ' Only the exact string "access" picks the Mdb chooser; any other type goes to the
                ' SQL chooser, and both receive the type string.
                If Mdl_全局变量.LOC_Str_DbType = "access" Then
                    CurFrm = New frmset_db_select_Mdb(Mdl_全局变量.LOC_Str_DbType)
                Else
                    CurFrm = New frmSet_db_select_SQL(Mdl_全局变量.LOC_Str_DbType)
                End If
                Add_Frm_To_Set(CurFrm)
            Case btnsql.Name
                CurFrm = New frmset_runsql
                Add_Frm_To_Set(CurFrm)
            Case Me.btnPara.Name
                CurFrm = New frmset_para
                Call Add_Frm_To_Set(CurFrm)
            Case btndjzt.Name
                CurFrm = New frmset_ywdj_state_and_set
                Call Add_Frm_To_Set(CurFrm)
            Case btnexit.Name
                Me.Close()
        End Select
    End Sub
    Private Sub Add_Frm_To_Set(ByRef f As Form)
        f.WindowState = FormWindowState.Maximized
        f.Dock = DockStyle.Fill

        ' Counts down because disposing a control removes it from panset.Controls, which would
        ' shift the indexes of a forward loop.
        For i As Integer = panset.Controls.Count - 1 To 0 Step -1
            panset.Controls(i).Dispose()
        Next
        panset.Controls.Clear()
        ' A Form must stop being top-level before it can be added as a child control.
        f.TopLevel = False
        panset.Controls.Add(f)
        f.Show()
    End Sub

    Private Sub Set_Btn_BackColor(ByVal Name As String)
        Call Cls_All_Btn_BackColor()
        CType(panitem.Controls(Name), Button).BackColor = Color.LightSteelBlue
        CType(panitem.Controls(Name), Button).FlatAppearance.MouseDownBackColor = Color.LightSteelBlue
        CType(panitem.Controls(Name), Button).FlatAppearance.MouseOverBackColor = Color.LightSteelBlue

    End Sub
    Private Sub Cls_All_Btn_BackColor()
        Dim obj
        For Each obj In panitem.Controls
            If TypeOf (obj) Is Button Then
                CType(obj, Button).BackColor = Color.Transparent
                CType(obj, Button).FlatAppearance.MouseDownBackColor = Color.Transparent
                CType(obj, Button).FlatAppearance.MouseOverBackColor = Color.Transparent
            End If
        Next
    End Sub

    Private Sub panset_Resize(sender As Object, e As EventArgs) Handles panset.Resize
        If CurFrm Is Nothing Then Exit Sub
        ' Leaves the maximized state first so the new Size takes effect.
        CurFrm.WindowState = FormWindowState.Normal
        CurFrm.Size = panset.Size
    End Sub
End Class
