Partial Class Frmmain
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnnkcpd5 As System.Windows.Forms.Button
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents llbkcpd_dsh As System.Windows.Forms.LinkLabel
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents llbkcpd_wwc As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel26 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox27 As System.Windows.Forms.GroupBox

    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents llbscrk2_sendmessage3 As System.Windows.Forms.LinkLabel
    Friend WithEvents btnnscrk3_2 As System.Windows.Forms.Button
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents llbscrk2_dsh3 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents llbscrk2_wwc3 As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox26 As System.Windows.Forms.GroupBox

    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents llbllck2_sendmessage3 As System.Windows.Forms.LinkLabel
    Friend WithEvents btnnllck3_2 As System.Windows.Forms.Button
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents llbllck2_dsh3 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents llbllck2_wwc3 As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox25 As System.Windows.Forms.GroupBox

    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents llbscrk_sendmessage3 As System.Windows.Forms.LinkLabel
    Friend WithEvents btnnscrk3 As System.Windows.Forms.Button
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents llbscrk_dsh3 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents llbscrk_wwc3 As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox24 As System.Windows.Forms.GroupBox

    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents llbllck_sendmessage3 As System.Windows.Forms.LinkLabel
    Friend WithEvents btnnllck3 As System.Windows.Forms.Button
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents llbllck_dsh3 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents llbllck_wwc3 As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox23 As System.Windows.Forms.GroupBox

    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents llbscrwd_sendmessage3 As System.Windows.Forms.LinkLabel
    Friend WithEvents btnnscrw3 As System.Windows.Forms.Button
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents llbscrwd_dsh3 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents llbscrwd_wwc3 As System.Windows.Forms.LinkLabel


    Friend WithEvents GroupBox28 As System.Windows.Forms.GroupBox
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents llbsclc_sendmessage3 As System.Windows.Forms.LinkLabel
    Friend WithEvents btnnsclc3 As System.Windows.Forms.Button
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents llbsclc_dsh3 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label104 As System.Windows.Forms.Label

End Class
