' Holds the constants and fields of a main menu form class that is marked as designer-generated:
' message box titles, fixed program ID strings, a current program ID, two panel widths and many
' tab page, panel, button and link label controls. Because the class is Partial, the code that
' builds these controls and handles their events lives in other parts of the same class.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmSysMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The title used for this menu's message boxes; the next constant is a second title for other
    ''' messages.
    ''' </summary>
    Private Const C_MSGBOX_TITLE As String = "メインメニュー"
    Private Const C_MSGBOX_PK_TITLE As String = "ふくろう仮設資材"

    ''' <summary>
    ''' Fixed program ID strings, grouped in pairs whose names differ only in their SETTEI or
    ''' SAKUSEI suffix.
    ''' </summary>
    Private Const C_PGID_YAYOI_SETTEI As String = "F21"
    Private Const C_PGID_YAYOI_SAKUSEI As String = "C81"
    Private Const C_PGID_BUGYO_I_SETTEI As String = "F23"
    Private Const C_PGID_BUGYO_I_SAKUSEI As String = "C83"
    Private Const C_PGID_DAIJIN_SAKUSEI As String = "C84"
    Private Const C_PGID_DAIJIN_SETTEI As String = "F24"
    Private Const C_PGID_DB_BACKUP As String = "F15"
    Private Const C_PGID_LICENSE As String = "C02"
    Private mstrPgid As String

    ''' <summary>
    ''' These are not Const despite the C_ prefix, so they start at 0 and can be changed at run
    ''' time.
    ''' </summary>
    Private C_npnlDocWidth As Integer
    Private C_npnlInfoWidth As Integer
    ''' <summary>
    ''' Declared without WithEvents, so Handles clauses cannot bind to it and its events need
    ''' AddHandler.
    ''' </summary>
    Private InfoLinkLabel As LinkLabel

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new control moves
    ''' those handlers to it.
    ''' </summary>
    Friend WithEvents TabPageTyohyoSir As TabPage
    Friend WithEvents TabPageTyohyoNone As TabPage
    Friend WithEvents Label1 As Label
    Friend WithEvents pnlInfo As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents pnlInfoMain As Panel
    Friend WithEvents Button5 As Button
    Friend WithEvents btnRenDoc As Button
    Friend WithEvents Panel6 As Panel
    Friend WithEvents Panel7 As Panel
    Friend WithEvents Panel9 As Panel
    Friend WithEvents Panel10 As Panel
    Friend WithEvents Button12 As Button
    Friend WithEvents Button11 As Button
    Friend WithEvents Button9 As Button
    Friend WithEvents btnHikDoc As Button
    Friend WithEvents Button7 As Button
    Friend WithEvents TabPageTyohyoRen As TabPage
    Friend WithEvents LinkLabel23 As LinkLabel
    Friend WithEvents LinkLabel16 As LinkLabel
    Friend WithEvents LinkLabel8 As LinkLabel
    Friend WithEvents LinkLabel25 As LinkLabel
    Friend WithEvents LinkLabel26 As LinkLabel
    Friend WithEvents LinkLabel12 As LinkLabel
    Friend WithEvents LinkLabel18 As LinkLabel
    Friend WithEvents LinkLabel19 As LinkLabel
    Friend WithEvents TabPageTyohyoHik As TabPage
    Friend WithEvents Button15 As Button
    Friend WithEvents Button14 As Button
    Friend WithEvents btnSeqDoc As Button
    Friend WithEvents Button27 As Button
    Friend WithEvents Button26 As Button
    Friend WithEvents Button22 As Button
    Friend WithEvents Button13 As Button
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents Button3 As Button
    Friend WithEvents Button29 As Button
    Friend WithEvents Button28 As Button
    Friend WithEvents btnZaiDoc As Button
    Friend WithEvents Button33 As Button
    Friend WithEvents Button36 As Button
    Friend WithEvents Button34 As Button
    Friend WithEvents Button39 As Button
    Friend WithEvents Button40 As Button
    Friend WithEvents btnSirDoc As Button
    Friend WithEvents Button32 As Button
    Friend WithEvents Button31 As Button
    Friend WithEvents Button43 As Button
End Class
