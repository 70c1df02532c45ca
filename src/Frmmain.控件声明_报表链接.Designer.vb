Partial Class Frmmain
    Inherits System.Windows.Forms.Form

    Friend WithEvents lkbkcrbdb1 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbcpkchzb1 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbkcbj1 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbcpbzz1 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbkcrbdb2 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbcpkchzb2 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbkcbj2 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbcpbzz2 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbzzcb2 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbkccx2 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lkbcpcx2 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents lkbckxx2 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbdjzt2 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbzzgx2 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbgyslb2 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbcpzl2 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbgyszl2 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbbb2 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbcpcgmx2 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbcpcghz2 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbgysghhz2 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbgysyfzb2 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbbb4 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbcpxsmx4 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbcpxshz4 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbkcrbdb4 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbcpkchzb4 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbkcbj4 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbkhyszb4 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbkhxshz4 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbkccx4 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lkbcpcx4 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents lkbckxx4 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbdjzt4 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbzzgx4 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbkhlb4 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbcpzl4 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbkhzl4 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbkhwlmx4 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbcpjqstj5 As System.Windows.Forms.LinkLabel
    Friend WithEvents lkbbb5 As System.Windows.Forms.LinkLabel

End Class
