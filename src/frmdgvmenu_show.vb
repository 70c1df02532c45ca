''' <summary>
''' Builds an editor for a DataGridView's columns, with one row per column except "排序". Each row
''' holds a visibility checkbox, an alignment combo and a header-text box, each tagged with the
''' column name. The grid is kept in Dgv, and nothing is written back until the form closes. At that
''' point Chg_Dgv_show uses each control's Tag to find its column and copies the edited values.
''' Escape closes the form, and each activation clamps its size and position to the screen.
''' </summary>
Public Class frmdgvmenu_show

    Public Sub New(ByRef _DGV As DataGridView)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.Dgv = _DGV
        Dim CHK As New CheckBox
        Dim TXB As New TextBox
        Dim CBX As New ComboBox
        For I = 0 To Dgv.Columns.Count - 1
            If Dgv.Columns(I).Name.ToString <> "排序" Then
                CHK = New CheckBox
                CHK.Tag = Dgv.Columns(I).Name.ToString
                CHK.Text = ""
                CHK.Checked = Dgv.Columns(I).Visible
                CHK.AutoSize = True
                Me.Controls.Add(CHK)
                CHK.Left = 5
                Select Case Dgv.Columns(I).Name.ToString
                    ' The 选取 and 序号 columns are always shown, and their checkbox is locked so they
                    ' cannot be hidden.
                    Case "选取", "序号"
                        CHK.Enabled = False
                        CHK.Checked = True
                    Case Else

                End Select
                CBX = New ComboBox
                CBX.Tag = Dgv.Columns(I).Name.ToString
                CBX.Items.Add("左")
                CBX.Items.Add("中")
                CBX.Items.Add("右")
                ' Only the three Middle alignments map to a choice. Any other alignment leaves the
                ' combo empty, so on close it matches no case and that column keeps its alignment.
                Select Case Dgv.Columns(I).DefaultCellStyle.Alignment.ToString.ToUpper
                    Case "MiddleLeft".ToUpper
                        CBX.Text = "左"
                    Case "MiddleCenter".ToUpper
                        CBX.Text = "中"
                    Case "MiddleRight".ToUpper
                        CBX.Text = "右"
                End Select
                CBX.Width = 50
                CBX.Left = 5 + CHK.Width + 5
                Me.Controls.Add(CBX)
                TXB = New TextBox
                TXB.Tag = Dgv.Columns(I).Name.ToString
                TXB.Text = Dgv.Columns(I).HeaderText
                ' The text box fills the space left after the checkbox and combo. For example, a
                ' 300-pixel form with a 15-pixel checkbox gives 300-20-5-15-50 = 210.
                TXB.Width = Me.Width - 20 - 5 - CHK.Width - CBX.Width
                TXB.Left = 5 + CBX.Width + 5 + CHK.Width + 5
                ' Rows are placed by column index I, one text-box height plus a pixel apart, and
                ' the checkbox is centred on its text box.
                TXB.Top = (TXB.Height + 1) * I + 10
                CHK.Top = TXB.Top + (TXB.Height - CHK.Height) / 2
                CBX.Top = TXB.Top
                Me.Controls.Add(TXB)

            End If
        Next
        Me.Height = CHK.Top + CHK.Height + 45


    End Sub
    Private Dgv As DataGridView
    Private Sub frmdgvmenu_show_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        ' Keeps the form at least 60 pixels clear of the screen's bottom and right edges. The
        ' height is capped first, then the form moves up or left if it would still overflow.
        If Me.Height > My.Computer.Screen.Bounds.Height - 60 Then
            Me.Height = My.Computer.Screen.Bounds.Height - 60
        End If
        If Me.Top + Me.Height > My.Computer.Screen.Bounds.Height - 60 Then
            Me.Top = My.Computer.Screen.Bounds.Height - 60 - Me.Height
        End If
        If Me.Left + Me.Width > My.Computer.Screen.Bounds.Width - 60 Then
            Me.Left = My.Computer.Screen.Bounds.Width - 60 - Me.Width
        End If


    End Sub

    Private Sub frmdgvmenu_show_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call Chg_Dgv_show()
    End Sub

    Private Sub Chg_Dgv_show()

        ' Each control's Tag names its column, so the order of the controls does not matter.
        For Each Ctl In Me.Controls
            If TypeOf (Ctl) Is CheckBox Then
                Dgv.Columns.Item(CType(Ctl, CheckBox).Tag).Visible = CType(Ctl, CheckBox).Checked
            End If


            If TypeOf (Ctl) Is TextBox Then
                Dim Coln As String = CType(CType(Ctl, TextBox).Tag, String)
                Dgv.Columns.Item(Coln).HeaderText = CType(Ctl, TextBox).Text

            End If
            If TypeOf (Ctl) Is ComboBox Then
                Dim Alignment As String = CType(Ctl, ComboBox).Text
                Select Case Alignment
                    Case "左"
                        Dgv.Columns.Item(CType(Ctl, ComboBox).Tag).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                        Dgv.Columns.Item(CType(Ctl, ComboBox).Tag).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    Case "中"
                        Dgv.Columns.Item(CType(Ctl, ComboBox).Tag).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        Dgv.Columns.Item(CType(Ctl, ComboBox).Tag).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    Case "右"
                        Dgv.Columns.Item(CType(Ctl, ComboBox).Tag).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        Dgv.Columns.Item(CType(Ctl, ComboBox).Tag).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                End Select

            End If
        Next

    End Sub

    Private Sub frmdgvmenu_show_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
End Class
