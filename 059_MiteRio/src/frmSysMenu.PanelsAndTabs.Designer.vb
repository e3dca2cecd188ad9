Partial Class frmSysMenu
    Inherits System.Windows.Forms.Form

    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel6 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel15 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel22 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel27 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel32 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel43 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel56 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel55 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel9 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel10 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel38 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel42 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel35 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel37 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel39 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel33 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel36 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel45 As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlfoot As System.Windows.Forms.Panel
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents pnlMenu As System.Windows.Forms.Panel
    Friend WithEvents pnlflowMenu As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnMenuRen As System.Windows.Forms.Button
    Friend WithEvents btnMenuSeq As System.Windows.Forms.Button
    Friend WithEvents btnMenuZai As System.Windows.Forms.Button
    Friend WithEvents btnMenuSir As System.Windows.Forms.Button
    Friend WithEvents btnMenuKai As System.Windows.Forms.Button
    Friend WithEvents btnMenuMst As System.Windows.Forms.Button
    Friend WithEvents btnMenuRireki As System.Windows.Forms.Button
    Friend WithEvents btnMenuSys As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents btnMenuHik As System.Windows.Forms.Button
    Friend WithEvents pnlDoc As System.Windows.Forms.Panel
    Friend WithEvents TabTyouhyou As System.Windows.Forms.TabControl
    Friend WithEvents TabPageTyohyoSeq As System.Windows.Forms.TabPage
    Friend WithEvents TabPageTyohyoZai As System.Windows.Forms.TabPage
End Class
