' A GrapeCity text box for entering master codes. The type set through orgTargetMaster decides its
' byte length, allowed characters and which FK02 lookup it uses. On Validating, CdCheck looks up
' the typed code without a search screen, rewrites the text from the returned record, raises
' Modified when the code differs from the value held at Enter, and copies the record's names into
' optional labels and the m_Rm, m_Nm1 and m_Nm2 fields. A space, a full-width space or the single
' side button calls ShowSansyo instead, which opens the FK02 search screen and raises
' SansyoSelected after a selection. Boxes can be chained: a customer box clears its linked site
' box, a site box needs its customer box, and item-classification boxes 1, 2 and 3 check and clear
' one another in that order.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors

Public Class Ctl_GcCdBox
    Inherits GcTextBox

    ''' <summary>
    ''' Chooses which master a box works against. SubChangeCdBoxMstType, CdCheck and ShowSansyo each
    ''' branch on it, and all twenty values have a case in each of the three. A value added here
    ''' without those cases keeps the previous input rules and makes both the check and the search
    ''' do nothing.
    ''' </summary>
    Public Enum CdBoxMstType As Integer
        Toksk   '得意先
        Seqsk   '請求先
        Genba   '現場
        Sirsk   '仕入先
        Sihsk   '支払先
        Nounyu  '納入先コード
        Hin     '品名(度量衡マスタ)
        Tekiyou '摘要
        Koza    '口座
        Tanto   '担当者
        Buka    '部課コード
        Jigyou  '事業所ｺｰﾄﾞ
        Souko   '倉庫
        TokskBnr
        SirskBnr
        HinBnr1
        HinBnr2
        HinBnr3
        Kaisyu
        SeibiBnr
    End Enum
    ''' <summary>
    ''' Colour pairs for the focused, unfocused and read-only states, used by the Enter, Leave and
    ''' ReadOnlyChanged handlers. initializeCollections copies them from CtlDef, so they are per-box
    ''' values that a derived class may change after construction.
    ''' </summary>
    Protected m_fucusForeColor As Color
    Protected m_fucusBackColor As Color
    Protected m_unfucusForeColor As Color
    Protected m_unfucusBackColor As Color
    Protected m_lockedForeColor As Color
    Protected m_lockedBackColor As Color

    ''' <summary>
    ''' Holds the text exactly as it stood when CdCheck last began, before any rewriting, so it
    ''' keeps what was typed rather than the code put back from the record.
    ''' </summary>
    Public m_PreCheckCd As String
    ''' <summary>
    ''' The last record each lookup returned for its own type. Only the record matching the current
    ''' orgTargetMaster is refreshed by a check or search; the others keep whatever they held
    ''' before.
    ''' </summary>
    Public usrToksk As gtypToksk_Rec
    Public usrSeqsk As gtypToksk_Rec
    Public usrGenba As gtypGenba_Rec
    Public usrSirsk As gtypSirsk_Rec
    Public usrSihsk As gtypSirsk_Rec
    Public usrNounyu As gtypNounyu_Rec
    Public usrHin As gtypHin_Rec
    Public usrTekiyou As gtypTekiyou_Rec
    Public usrKoza As gtypKoza_Rec
    Public usrTanto As gtypTanto_Rec
    Public usrBuka As gtypBuka_Rec
    Public usrSouko As gtypSouko_Rec
    Public usrJigyou As gtypJigyou_Rec
    Public usrTokskBnr As gtypBnr_Rec
    Public usrSirskBnr As gtypBnr_Rec
    Public usrHinBnr As gtypBnr_Rec
    Public usrSoukoBnr As gtypBnr_Rec
    Public usrKaisyu As gtypBnr_Rec
    Public usrSeibiBnr As gtypBnr_Rec

    ''' <summary>
    ''' Name fields of the last record found, kept even when no label is linked. CdCheck stores them
    ''' trimmed and ShowSansyo stores them untrimmed; Enter empties them when the box is read-only.
    ''' </summary>
    Public m_Rm As String
    Public m_Nm1 As String
    Public m_Nm2 As String
    Public m_JigyouCd As String

    ''' <summary>
    ''' When True, a Toksk box opens the billing-customer search screen and a Sirsk box opens the
    ''' payment-customer screen. The chosen record is copied into the customer or supplier global,
    ''' so the rest of that case runs unchanged.
    ''' </summary>
    Public m_SeqSansyoGamen As Boolean = False

    '参照→表示 OrgMemｖ Told←プロパティ←メンバー
    Public Event SansyoSelected(ByRef sender As Object, ByVal Cd As String)

    ''' <summary>
    ''' Lets other code fire SansyoSelected as if a search-screen selection had been made.
    ''' ShowSansyo calls it with the final code text, after the labels and Modified have already
    ''' been set.
    ''' </summary>
    Public Sub RaiseEvent_SansyoSelected(ByVal PI_Cd As String)
        RaiseEvent SansyoSelected(Me, PI_Cd)
    End Sub

    Protected m_RmLbl As Label
    ''' <summary>
    ''' Optional label that receives the record's RM field (KOZA_NM or BNR_NM for some types). Every
    ''' write in CdCheck, ShowSansyo and Clear_ChildHinBnr checks for Nothing first, so leaving it
    ''' unset is allowed.
    ''' </summary>
    Public Property orgLabelRm() As Label
        Get
            orgLabelRm = m_RmLbl
        End Get
        Set(ByVal Value As Label)
            m_RmLbl = Value
        End Set
    End Property

    Protected m_Nm1Lbl As Label
    ''' <summary>
    ''' Optional label for the record's first name field; Tekiyou, Hin and the classification types
    ''' also write here from CdCheck.
    ''' </summary>
    Public Property orgLabelNm1() As Label
        Get
            orgLabelNm1 = m_Nm1Lbl
        End Get
        Set(ByVal Value As Label)
            m_Nm1Lbl = Value
        End Set
    End Property

    Protected m_Nm2Lbl As Label
    ''' <summary>
    ''' Optional label for the second name field; types that have only one name write an empty
    ''' string here, or leave it untouched.
    ''' </summary>
    Public Property orgLabelNm2() As Label
        Get
            orgLabelNm2 = m_Nm2Lbl
        End Get
        Set(ByVal Value As Label)
            m_Nm2Lbl = Value
        End Set
    End Property

    Protected m_KrmLbl As Label

    ''' <summary>
    ''' Links to sibling boxes. On a classification 2 or 3 box, the box 1 and box 2 links supply the
    ''' parent codes that scope its lookup. On a classification 1 or 2 box, they name the child
    ''' boxes that are cleared when its own code changes.
    ''' </summary>
    Protected m_HinBnrCd1Box As Ctl_GcCdBox
    Protected m_HinBnrCd2Box As Ctl_GcCdBox
    Protected m_HinBnrCd3Box As Ctl_GcCdBox
    Protected m_GenbaCdBox As Ctl_GcCdBox
    Protected m_TokskCdBox As Ctl_GcCdBox

    ''' <summary>
    ''' Set on a customer box: this site box is emptied, labels included, whenever the customer
    ''' check gives status 15 or a changed code, and whenever a different customer is picked in the
    ''' search screen.
    ''' </summary>
    Public Property orgGenbaCdText() As Ctl_GcCdBox
        Get
            orgGenbaCdText = m_GenbaCdBox
        End Get
        Set(ByVal Value As Ctl_GcCdBox)
            m_GenbaCdBox = Value
        End Set
    End Property

    ''' <summary>
    ''' Set on a site box: the customer box whose text scopes the site lookup. If it is unset or
    ''' empty, CdCheck never calls FK02 and ShowSansyo stops at the pre-check.
    ''' </summary>
    Public Property orgTokskCdText() As Ctl_GcCdBox
        Get
            orgTokskCdText = m_TokskCdBox
        End Get
        Set(ByVal Value As Ctl_GcCdBox)
            m_TokskCdBox = Value
        End Set
    End Property

    Public Property orgHinBnrCd1Text() As Ctl_GcCdBox
        Get
            orgHinBnrCd1Text = m_HinBnrCd1Box
        End Get
        Set(ByVal Value As Ctl_GcCdBox)
            m_HinBnrCd1Box = Value
        End Set
    End Property

    Public Property orgHinBnrCd2Text() As Ctl_GcCdBox
        Get
            orgHinBnrCd2Text = m_HinBnrCd2Box
        End Get
        Set(ByVal Value As Ctl_GcCdBox)
            m_HinBnrCd2Box = Value
        End Set
    End Property

    Public Property orgHinBnrCd3Text() As Ctl_GcCdBox
        Get
            orgHinBnrCd3Text = m_HinBnrCd3Box
        End Get
        Set(ByVal Value As Ctl_GcCdBox)
            m_HinBnrCd3Box = Value
        End Set
    End Property

    ''' <summary>
    ''' Current master type. initializeCollections writes it directly; other code should go through
    ''' orgTargetMaster so that m_PreVal and the input rules are reset together.
    ''' </summary>
    Protected m_TargetMaster As CdBoxMstType

    Public Property orgTargetMaster() As CdBoxMstType
        Get
            orgTargetMaster = m_TargetMaster
        End Get
        Set(ByVal Value As CdBoxMstType)
            m_TargetMaster = Value
            ' Reset to a run of apostrophes, so the next CdCheck sees the text as changed and
            ' raises Modified, until Enter replaces the baseline. TextChanging refuses any result
            ' containing an apostrophe, so input entered through the editor cannot equal it.
            m_PreVal = "''''''''''''''''''''"
            ' Reapplies length, format and IME rules for the new type. Text already in the box is
            ' not rechecked here, and a code longer than the new MaxLength is not trimmed by this
            ' call.
            SubChangeCdBoxMstType()
        End Set
    End Property

    Protected m_NeedValidCheck As Boolean
    ''' <summary>
    ''' When False, Validating returns at once: no site-code padding, no lookup, no label refresh
    ''' and no Modified change happen when the box loses focus.
    ''' </summary>
    Public Property orgNeedValidCheck() As Boolean
        Get
            Return m_NeedValidCheck
        End Get
        Set(ByVal value As Boolean)
            m_NeedValidCheck = value
        End Set
    End Property

    Protected m_InvalidCdClear As Boolean
    ''' <summary>
    ''' When False, a code that the lookup answers with status 15 stays as typed. When True, the
    ''' text is replaced by the code field of the returned record, whatever that record holds.
    ''' </summary>
    Public Property orgInvalidCdClear() As Boolean
        Get
            Return m_InvalidCdClear
        End Get
        Set(ByVal value As Boolean)
            m_InvalidCdClear = value
        End Set
    End Property

    Protected m_NeedKeyDownSansyo As Boolean

    ''' <summary>
    ''' When False, KeyPress no longer turns a space into a search. The side button still opens the
    ''' search screen through DropDownOpening.
    ''' </summary>
    Public Property orgNeedKeyDownSansyo() As Boolean
        Get
            Return m_NeedKeyDownSansyo
        End Get
        Set(ByVal value As Boolean)
            m_NeedKeyDownSansyo = value
        End Set
    End Property

    Protected m_SiyoFlg As FK02.FK02Siyokbn
    ''' <summary>
    ''' Usage filter passed to most FK02 lookups in both CdCheck and ShowSansyo. The Koza check in
    ''' CdCheck passes SiyoAll regardless of this value, and the Tekiyou, Buka, Jigyou and
    ''' classification lookups take no usage argument.
    ''' </summary>
    Public Property orgSiyoFlg() As FK02.FK02Siyokbn
        Get
            Return m_SiyoFlg
        End Get
        Set(ByVal value As FK02.FK02Siyokbn)
            m_SiyoFlg = value
        End Set
    End Property

    Protected m_ZaikoYou As Boolean
    ''' <summary>
    ''' When True, item lookups set ZaikoYou to Need in the shared item search condition before
    ''' calling FK02_Search_Hin; when False, the value left by Initialize applies.
    ''' </summary>
    Public Property orgNeedZaikoYou() As Boolean
        Get
            Return m_ZaikoYou
        End Get
        Set(ByVal value As Boolean)
            m_ZaikoYou = value
        End Set
    End Property

    Public Property orgNeedHinSyokeihiFl As Short
    Public Property orgNotNeedZaikoYou As Boolean

    Protected m_TanpinFl As genmFindTapinFl
    ''' <summary>
    ''' Copied into TanpinFl of the shared item search condition before each item check and each
    ''' item search.
    ''' </summary>
    Public Property orgNeedTanpinFl() As genmFindTapinFl
        Get
            Return m_TanpinFl
        End Get
        Set(ByVal value As genmFindTapinFl)
            m_TanpinFl = value
        End Set
    End Property

    Protected m_SoukoZaikoNotNeed As Boolean
    ''' <summary>
    ''' Fourth argument of the Souko check in CdCheck. The Souko search in ShowSansyo always passes
    ''' True and ignores this flag.
    ''' </summary>
    Public Property orgGetSoukoZaikoNotNeed() As Boolean
        Get
            Return m_SoukoZaikoNotNeed
        End Get
        Set(ByVal value As Boolean)
            m_SoukoZaikoNotNeed = value
        End Set
    End Property

    '============================================================================
    ' Constructor/Destructor
    '============================================================================

    Public Sub New()
        ' The base editor's default side buttons are removed first, so that initializeCollections
        ' leaves exactly one drop-down button on the box.
        MyBase.New()
        '-- デフォルトサイドボタン削除
        Me.SideButtons.Clear()
        initializeCollections()
    End Sub

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' Designer constructor: it runs the same sequence, removing the default buttons and then
        ' applying defaults, so both creation paths end in the same state.
        MyBase.New(container)
        Me.SideButtons.Clear()
        initializeCollections()
    End Sub

    '============================================================================
    ' Collection initialization
    '============================================================================
    Private Sub initializeCollections()
        ' Defaults shared by both constructors: colours, the Toksk type, editor behaviour and
        ' flags. m_TargetMaster is written directly rather than through orgTargetMaster, so
        ' m_PreVal keeps its empty initial value.
        m_fucusForeColor = CtlDef.fucusForeColor
        m_fucusBackColor = CtlDef.fucusBackColor
        m_unfucusForeColor = CtlDef.unfucusForeColor
        m_unfucusBackColor = CtlDef.unfucusBackColor
        m_lockedForeColor = CtlDef.lockedForeColor
        m_lockedBackColor = CtlDef.lockedBackColor
        m_TargetMaster = CdBoxMstType.Toksk
        ' Runs before MaxLengthUnit is set to Byte below; once that unit is set, the MaxLength
        ' values chosen per type are counted in bytes.
        SubChangeCdBoxMstType()
        Me.Height = 19
        Me.HighlightText = True
        Me.ContentAlignment = Drawing.ContentAlignment.MiddleLeft
        ' Spaces cannot become part of a code; KeyPress uses them to open the search screen
        ' instead.
        Me.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.MaxLengthUnit = LengthUnit.Byte
        Me.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        ' Line breaks in entered or pasted text are cut rather than kept, so a code always stays
        ' on one line.
        Me.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        ' This is the only side button.
        ' DropDownOpening turns its click into a search.
        Me.SideButtons.Add((New GrapeCity.Win.Editors.DropDownButton))
        ' Default behaviour: check the code on leaving, replace rejected codes, open the search on
        ' a space, search all usage kinds, set no stock or single-item filters, and pass True to
        ' the Souko check.
        m_NeedValidCheck = True
        m_InvalidCdClear = True
        m_NeedKeyDownSansyo = True
        m_SiyoFlg = FK02.FK02Siyokbn.SiyoAll
        m_ZaikoYou = False
        m_TanpinFl = genmFindTapinFl.All
        m_SoukoZaikoNotNeed = True
    End Sub

    ''' <summary>
    ''' Stores the text at entry as the baseline that Validating and CdCheck compare against. A
    ''' read-only box gets no focus colours, and its cached names are emptied, though its linked
    ''' labels keep their text.
    ''' </summary>
    Private Sub Ctl_CdBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        m_PreVal = Me.Text
        If Me.ReadOnly = False Then
            Me.ForeColor = m_fucusForeColor
            Me.BackColor = m_fucusBackColor
        Else
            m_Rm = ""
            m_Nm1 = ""
            m_Nm2 = ""
        End If
    End Sub

    ''' <summary>
    ''' A half-width or full-width space opens the search screen as if Space had been pressed, and
    ''' Handled keeps the character out of the text. A read-only box matches the empty first branch,
    ''' so the key passes through and no search opens.
    ''' </summary>
    Private Sub Ctl_CdBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim wkE As System.Windows.Forms.KeyEventArgs
        If Me.ReadOnly Then
        ElseIf orgNeedKeyDownSansyo AndAlso (CStr(e.KeyChar) = " " Or CStr(e.KeyChar) = "　") Then
            wkE = New System.Windows.Forms.KeyEventArgs(Keys.Space)
            ShowSansyo(wkE)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only editable boxes switch back to the unfocused colours; a read-only box keeps the locked
    ''' colours set by ReadOnlyChanged.
    ''' </summary>
    Private Sub Ctl_CdBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave

        If Not Me.ReadOnly Then
            Me.ForeColor = m_unfucusForeColor
            Me.BackColor = m_unfucusBackColor
        End If
    End Sub

    ''' <summary>
    ''' Keeps the side button, tab order and colours in step with ReadOnly. A locked box cannot be
    ''' tabbed into or searched. An unlocked box takes the focus or unfocus colours depending on
    ''' whether it holds focus at that moment.
    ''' </summary>
    Private Sub Ctl_CdBox_ReadOnlyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReadOnlyChanged
        With Me
            Dim i As Integer
            If .ReadOnly Then
                For i = 0 To .SideButtons.Count - 1
                    .SideButtons(i).Enabled = False
                Next i
                .TabStop = False
                Me.ForeColor = m_lockedForeColor
                Me.BackColor = m_lockedBackColor
            Else
                For i = 0 To .SideButtons.Count - 1
                    .SideButtons(i).Enabled = True
                Next i
                .TabStop = True
                If Me.Focused Then
                    Me.ForeColor = m_fucusForeColor
                    Me.BackColor = m_fucusBackColor
                Else
                    Me.ForeColor = m_unfucusForeColor
                    Me.BackColor = m_unfucusBackColor
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Skips read-only boxes and boxes with orgNeedValidCheck False, pads numeric site codes, then
    ''' runs CdCheck. e.Cancel is never set, so focus always moves on even when the code is
    ''' rejected; rejection only shows up in the text and labels.
    ''' </summary>
    Private Sub Ctl_CdBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
        If Me.ReadOnly Then Exit Sub
        If m_NeedValidCheck = False Then Exit Sub

        '2015/05/20
        '商情関係を必要としていない基盤マスタ画面で Ctl_GcCdBox をMemコントロール
        '化していない場合、抜け出すまえに入力チェックしてしまうので,
        'マスタ削除時にチェックエラーとなる. その為チェックの必要のないコントロールは
        'チェック自体しないように修正

        If m_TargetMaster = CdBoxMstType.Genba Then
            If Me.Text <> "" Then
                Try
                    ' NumberStyles.None accepts digits only, with no sign, spaces or separators.
                    ' Other text throws, and the empty Catch leaves it unpadded. Example: "12"
                    ' parses and becomes "000012", while "1A" stays "1A". Six digits cannot
                    ' overflow an Integer.
                    Integer.Parse(Me.Text.Trim(), System.Globalization.NumberStyles.None)
                    Me.Text = Me.Text.PadLeft(6, "0"c)
                Catch ex As Exception

                End Try
            End If
        End If

        ' The first check always runs, rewriting Text from the lookup result even when nothing was
        ' typed since Enter.
        Me.CdCheck()

        ' If the rewritten text differs from the Enter baseline, the check runs again on that
        ' text, and the result becomes the new baseline, so leaving again with unchanged text
        ' raises nothing new. The HinBnr1 and HinBnr2 cases move m_PreVal themselves on a change,
        ' which makes this branch skip for them.
        If Me.Text <> m_PreVal Then
            Me.CdCheck()
            m_PreVal = Me.Text
        End If
    End Sub

    ''' <summary>
    ''' The drop-down is always cancelled, even on a read-only box, so no list ever opens. For an
    ''' editable box, the click runs the same search path as F4.
    ''' </summary>
    Private Sub Ctl_CdBox_DropDownOpening(ByVal sender As Object, ByVal e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles Me.DropDownOpening
        If Me.ReadOnly = False Then
            Dim wkE As New System.Windows.Forms.KeyEventArgs(Keys.F4)
            ShowSansyo(wkE)
        End If
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Applies input rules per type; MaxLength is counted in bytes. The seven types from Toksk to
    ''' Hin take their format and IME mode from the shared FK01 master-code setting. The rest
    ''' disable IME and use literal formats, and Tanto and the types after it also allow '#'. Every
    ''' enum value has a case.
    ''' </summary>
    Protected Sub SubChangeCdBoxMstType()
        Select Case m_TargetMaster
            Case CdBoxMstType.Toksk, CdBoxMstType.Seqsk
                Me.MaxLength = 14
                Me.Format = FK01.gusrEditerCharSet_MstCd.Format
                Me.ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            Case CdBoxMstType.Genba
                ' Six bytes, matching the six-digit zero padding that Validating applies to
                ' numeric site codes.
                Me.MaxLength = 6
                Me.Format = FK01.gusrEditerCharSet_MstCd.Format
                Me.ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            Case CdBoxMstType.Sirsk, CdBoxMstType.Sihsk
                Me.MaxLength = 14
                Me.Format = FK01.gusrEditerCharSet_MstCd.Format
                Me.ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            Case CdBoxMstType.Nounyu
                Me.MaxLength = 14
                Me.Format = FK01.gusrEditerCharSet_MstCd.Format
                Me.ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            Case CdBoxMstType.Hin
                Me.MaxLength = 14
                Me.Format = FK01.gusrEditerCharSet_MstCd.Format
                Me.ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            Case CdBoxMstType.Tekiyou
                Me.MaxLength = 7
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9"
            Case CdBoxMstType.Koza
                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9"
            Case CdBoxMstType.Tanto
                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"
            Case CdBoxMstType.Buka
                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"
            Case CdBoxMstType.Jigyou
                Me.MaxLength = 2
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"
            Case CdBoxMstType.Souko
                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"
            Case CdBoxMstType.TokskBnr
                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"
            Case CdBoxMstType.SirskBnr
                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"
            Case CdBoxMstType.HinBnr1, CdBoxMstType.HinBnr2, CdBoxMstType.HinBnr3
                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"
            Case CdBoxMstType.Kaisyu
                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"
            Case CdBoxMstType.SeibiBnr
                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"
        End Select
    End Sub

    Protected m_PreVal As String = ""
    Protected m_SansyoSelected As Boolean

    ''' <summary>
    ''' Looks up the current text in the master chosen by orgTargetMaster, with the second FK02
    ''' argument False, so no search screen opens. In most cases it then rewrites the text with the
    ''' record's trimmed code and raises Modified when the result differs from m_PreVal. Finally it
    ''' copies names into the labels and cached fields. Modified is only ever set to True here.
    ''' Labels are written from the returned record even when the code is rejected.
    ''' </summary>
    Public Sub CdCheck()
        Dim WI_Status As Integer
        Dim WI_RetTourokuFlag As Boolean
        WI_RetTourokuFlag = False

        '最後にチェックしたコードを記録しておく
        m_PreCheckCd = Me.Text

        Select Case m_TargetMaster
            Case CdBoxMstType.Toksk
                WI_Status = FK02.FK02_Search_Toksk(Me.Text, False, m_SiyoFlg, "")
                usrToksk = FK02.gusrFK02_Toksk
                ' The text is kept only when the status is 15 and orgInvalidCdClear is False;
                ' every other outcome, success included, replaces it with TOKSK_CD trimmed.
                ' Example: "X9" rejected with the flag False stays "X9"; with the flag True it
                ' becomes whatever TOKSK_CD holds.
                If WI_Status = 15 And m_InvalidCdClear = False Then
                Else
                    Me.Text = Trim(usrToksk.TOKSK_CD)
                End If
                ' Trimmed values are compared, so a difference in surrounding spaces alone does
                ' not count as a change. WI_RetTourokuFlag carries the result into the site-box
                ' clearing just below.
                If Me.Text.Trim <> m_PreVal.Trim() Then
                    Me.Modified = True
                    WI_RetTourokuFlag = True
                End If
                '存在しないコードを入力した場合 または 前回入力時と違う得意先コードを入力した場合、配下欄を初期化
                If WI_Status = 15 Or WI_RetTourokuFlag Then
                    ' The site box is cleared field by field, labels included, without running its
                    ' own check, so its code must be entered again under the new customer.
                    If m_GenbaCdBox IsNot Nothing Then
                        m_GenbaCdBox.Text = ""
                        m_GenbaCdBox.m_Rm = ""
                        m_GenbaCdBox.m_Nm1 = ""
                        m_GenbaCdBox.m_Nm2 = ""
                        If m_GenbaCdBox.m_RmLbl IsNot Nothing Then m_GenbaCdBox.m_RmLbl.Text = ""
                        If m_GenbaCdBox.m_Nm1Lbl IsNot Nothing Then m_GenbaCdBox.m_Nm1Lbl.Text = ""
                        If m_GenbaCdBox.m_Nm2Lbl IsNot Nothing Then m_GenbaCdBox.m_Nm2Lbl.Text = ""
                    End If
                End If
                ' Labels and cached names are refreshed from whatever record the search returned,
                ' including after a rejected code.
                If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrToksk.TOKSK_RM)
                If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrToksk.TOKSK_NM1)
                If m_Nm2Lbl IsNot Nothing Then m_Nm2Lbl.Text = Trim(usrToksk.TOKSK_NM2)
                m_Rm = Trim(usrToksk.TOKSK_RM)
                m_Nm1 = Trim(usrToksk.TOKSK_NM1)
                m_Nm2 = Trim(usrToksk.TOKSK_NM2)
            Case CdBoxMstType.Seqsk
                ' Same flow as the customer case, but a billing box has no dependent box to clear.
                WI_Status = FK02.FK02_Search_Seqsk(Me.Text, False, m_SiyoFlg, "")
                usrSeqsk = FK02.gusrFK02_Seqsk
                If WI_Status = 15 And m_InvalidCdClear = False Then
                Else
                    Me.Text = Trim(usrSeqsk.SEQSK_CD)
                End If
                If Me.Text.Trim <> m_PreVal.Trim() Then
                    Me.Modified = True
                    WI_RetTourokuFlag = True
                End If
                If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrSeqsk.SEQSK_RM)
                If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrSeqsk.SEQSK_NM1)
                If m_Nm2Lbl IsNot Nothing Then m_Nm2Lbl.Text = Trim(usrSeqsk.SEQSK_NM2)
                m_Rm = Trim(usrSeqsk.SEQSK_RM)
                m_Nm1 = Trim(usrSeqsk.SEQSK_NM1)
                m_Nm2 = Trim(usrSeqsk.SEQSK_NM2)
            Case CdBoxMstType.Genba
                ' Site codes are looked up under a customer code. If the customer box is missing
                ' or empty, the record is reset and the status forced to 15, so the same
                ' keep-or-replace rule applies as for a rejected code.
                If Not m_TokskCdBox Is Nothing AndAlso m_TokskCdBox.Text <> "" Then
                    WI_Status = FK02.FK02_Search_Genba(m_TokskCdBox.Text, Me.Text, False, m_SiyoFlg)
                    usrGenba = FK02.gusrFK02_Genba
                Else
                    usrGenba.Initialize()
                    WI_Status = 15
                End If
                If WI_Status = 15 And m_InvalidCdClear = False Then
                Else
                    Me.Text = Trim(usrGenba.GENBA_CD)
                End If
                If Me.Text.Trim <> m_PreVal.Trim() Then
                    Me.Modified = True
                    WI_RetTourokuFlag = True
                End If
                If WI_Status = 15 Then
                End If
                If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrGenba.GENBA_RM)
                If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrGenba.GENBA_NM1)
                If m_Nm2Lbl IsNot Nothing Then m_Nm2Lbl.Text = Trim(usrGenba.GENBA_NM2)
                m_Rm = Trim(usrGenba.GENBA_RM)
                m_Nm1 = Trim(usrGenba.GENBA_NM1)
                m_Nm2 = Trim(usrGenba.GENBA_NM2)
            Case CdBoxMstType.Sirsk
                ' Supplier check: the same flow as the customer case, with no dependent box.
                WI_Status = FK02.FK02_Search_Sirsk(Me.Text, False, m_SiyoFlg, "")
                usrSirsk = FK02.gusrFK02_Sirsk
                If WI_Status = 15 And m_InvalidCdClear = False Then
                Else
                    Me.Text = Trim(usrSirsk.SIRSK_CD)
                End If
                If Me.Text.Trim <> m_PreVal.Trim() Then
                    '前回表示時と異なるマスタを指定
                    Me.Modified = True
                    WI_RetTourokuFlag = True
                End If

                If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrSirsk.SIRSK_RM)
                If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrSirsk.SIRSK_NM1)
                If m_Nm2Lbl IsNot Nothing Then m_Nm2Lbl.Text = Trim(usrSirsk.SIRSK_NM2)
                m_Rm = Trim(usrSirsk.SIRSK_RM)
                m_Nm1 = Trim(usrSirsk.SIRSK_NM1)
                m_Nm2 = Trim(usrSirsk.SIRSK_NM2)
            Case CdBoxMstType.Sihsk
                WI_Status = FK02.FK02_Search_Sihsk(Me.Text, False, m_SiyoFlg, "")
                usrSihsk = FK02.gusrFK02_Sihsk
                If WI_Status = 15 And m_InvalidCdClear = False Then
                Else
                    Me.Text = Trim(usrSihsk.SIHSK_CD)
                End If
                If Me.Text.Trim <> m_PreVal.Trim() Then
                    Me.Modified = True
                    WI_RetTourokuFlag = True
                End If
                If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrSihsk.SIHSK_RM)
                If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrSihsk.SIHSK_NM1)
                If m_Nm2Lbl IsNot Nothing Then m_Nm2Lbl.Text = Trim(usrSihsk.SIHSK_NM2)
                m_Rm = Trim(usrSihsk.SIHSK_RM)
                m_Nm1 = Trim(usrSihsk.SIHSK_NM1)
                m_Nm2 = Trim(usrSihsk.SIHSK_NM2)
            Case CdBoxMstType.Nounyu
                ' The delivery lookup takes an extra leading argument, which is passed as an empty
                ' string here and in ShowSansyo.
                WI_Status = FK02.FK02_Search_Nounyusaki("", Me.Text, False, m_SiyoFlg, "")
                usrNounyu = FK02.gusrFK02_Nounyu

                ' Unlike the other types, this case compares against the returned code rather than
                ' m_PreVal. Text and Modified change only when the trimmed text differs from
                ' NOUNYU_CD, and WI_RetTourokuFlag is never set. With status 15 and
                ' orgInvalidCdClear False, nothing changes.
                If WI_Status = 15 And m_InvalidCdClear = False Then
                ElseIf Me.Text.Trim <> usrNounyu.NOUNYU_CD.Trim Then
                    Me.Modified = True
                    Me.Text = Trim(usrNounyu.NOUNYU_CD)
                End If
                If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrNounyu.NOUNYU_RM)
                If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrNounyu.NOUNYU_NM1)
                If m_Nm2Lbl IsNot Nothing Then m_Nm2Lbl.Text = Trim(usrNounyu.NOUNYU_NM2)
                m_Rm = Trim(usrNounyu.NOUNYU_RM)
                m_Nm1 = Trim(usrNounyu.NOUNYU_NM1)
                m_Nm2 = Trim(usrNounyu.NOUNYU_NM2)

            Case CdBoxMstType.Hin
                ' The item lookup reads its filters from the shared gusrFK02_SearchCondHin, so the
                ' condition is reset and refilled immediately before the call; otherwise a
                ' previous box's filters would still apply.
                gusrFK02_SearchCondHin.Initialize()
                If m_ZaikoYou Then
                    gusrFK02_SearchCondHin.ZaikoYou = genmFindZaikoYouhi.Need
                End If
                gusrFK02_SearchCondHin.TanpinFl = m_TanpinFl
                WI_Status = FK02.FK02_Search_Hin(Me.Text, False, m_SiyoFlg)
                usrHin = FK02.gusrFK02_Hin
                If WI_Status = 15 And m_InvalidCdClear = False Then
                Else
                    Me.Text = Trim(usrHin.HIN_CD)
                End If
                If Me.Text.Trim <> m_PreVal.Trim() Then
                    Me.Modified = True
                    WI_RetTourokuFlag = True
                End If
                If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrHin.HIN_RM)
                ' Items have a single name, HIN_NM; the second name slot and its label are
                ' emptied.
                If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrHin.HIN_NM)
                If m_Nm2Lbl IsNot Nothing Then m_Nm2Lbl.Text = ""
                m_Rm = Trim(usrHin.HIN_RM)
                m_Nm1 = Trim(usrHin.HIN_NM)
                m_Nm2 = ""
            Case CdBoxMstType.Tekiyou
                WI_Status = FK02.FK02_Search_Tekiyou(Me.Text, False)
                usrTekiyou = FK02.gusrFK02_Tekiyou
                If WI_Status = 15 And m_InvalidCdClear = False Then
                Else
                    Me.Text = Trim(usrTekiyou.TEKI_CD)
                End If
                If Me.Text.Trim <> m_PreVal.Trim() Then
                    Me.Modified = True
                    WI_RetTourokuFlag = True
                End If
                ' Only the Nm1 and Nm2 labels are written for this type. m_Rm is emptied, and the
                ' Rm label keeps its earlier text.
                If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrTekiyou.TEKI_NM)
                If m_Nm2Lbl IsNot Nothing Then m_Nm2Lbl.Text = ""
                m_Rm = ""
                m_Nm1 = Trim(usrTekiyou.TEKI_NM)
            Case CdBoxMstType.Koza
                ' The usage flag is fixed at SiyoAll here, while the Koza search screen in
                ' ShowSansyo passes orgSiyoFlg.
                WI_Status = FK02.FK02_Search_Koza(Me.Text, False, FK02.FK02Siyokbn.SiyoAll)
                usrKoza = FK02.gusrFK02_Koza
                If WI_Status = 15 And m_InvalidCdClear = False Then
                Else
                    Me.Text = Trim(usrKoza.KOZA_CD)
                End If
                If Me.Text.Trim <> m_PreVal.Trim() Then
                    Me.Modified = True
                    WI_RetTourokuFlag = True
                End If
                ' KOZA_NM fills both the Rm and the Nm1 slots.
                If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrKoza.KOZA_NM)
                If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrKoza.KOZA_NM)
                m_Rm = Trim(usrKoza.KOZA_NM)
                m_Nm1 = Trim(usrKoza.KOZA_NM)
                m_Nm2 = ""
            Case CdBoxMstType.Tanto
                WI_Status = FK02.FK02_Search_Tanto(Me.Text, False, m_SiyoFlg, "", "")
                usrTanto = FK02.gusrFK02_Tanto
                If WI_Status = 15 And m_InvalidCdClear = False Then
                Else
                    Me.Text = Trim(usrTanto.TAN_CD)
                End If
                If Me.Text.Trim <> m_PreVal.Trim() Then
                    Me.Modified = True
                    WI_RetTourokuFlag = True
                End If
                If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrTanto.TAN_RM)
                If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrTanto.TAN_NM)
                m_Rm = Trim(usrTanto.TAN_RM)
                m_Nm1 = Trim(usrTanto.TAN_NM)
                m_Nm2 = ""

            Case CdBoxMstType.Buka
                WI_Status = FK02.FK02_Search_Buka(Me.Text, False, "")
                usrBuka = FK02.gusrFK02_Buka
                If WI_Status = 15 And m_InvalidCdClear = False Then
                Else
                    Me.Text = Trim(usrBuka.BUKA_CD)
                End If
                If Me.Text.Trim <> m_PreVal.Trim() Then
                    Me.Modified = True
                    WI_RetTourokuFlag = True
                End If
                If Me.m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrBuka.BUKA_RM)
                If Me.m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrBuka.BUKA_NM)
                m_Rm = Trim(usrBuka.BUKA_RM)
                m_Nm1 = Trim(usrBuka.BUKA_NM)
                m_Nm2 = ""
            Case CdBoxMstType.Jigyou
                WI_Status = FK02.FK02_Search_Jigyou(Me.Text, False)
                usrJigyou = FK02.gusrFK02_Jigyou
                If WI_Status = 15 And m_InvalidCdClear = False Then
                Else
                    Me.Text = Trim(usrJigyou.JIGYOU_CD)
                End If
                If Me.Text.Trim <> m_PreVal.Trim() Then
                    Me.Modified = True
                    WI_RetTourokuFlag = True
                End If
                If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrJigyou.JIGYOU_RM)
                If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrJigyou.JIGYOU_NM)
                m_Rm = Trim(usrJigyou.JIGYOU_RM)
                m_Nm1 = Trim(usrJigyou.JIGYOU_NM)
                m_Nm2 = ""

            Case CdBoxMstType.Souko
                ' orgGetSoukoZaikoNotNeed only selects the fourth argument; the two calls are
                ' otherwise the same.
                If m_SoukoZaikoNotNeed = True Then
                    WI_Status = FK02.FK02_Search_Souko(Me.Text, False, m_SiyoFlg, True)
                Else
                    WI_Status = FK02.FK02_Search_Souko(Me.Text, False, m_SiyoFlg, False)
                End If

                usrSouko = FK02.gusrFK02_Souko
                If WI_Status = 15 And m_InvalidCdClear = False Then
                Else
                    Me.Text = Trim(usrSouko.SOUKO_CD)
                End If
                If Me.Text.Trim <> m_PreVal.Trim() Then
                    Me.Modified = True
                    WI_RetTourokuFlag = True
                End If
                If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrSouko.SOUKO_RM)
                If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrSouko.SOUKO_NM)
                m_Rm = Trim(usrSouko.SOUKO_RM)
                m_Nm1 = Trim(usrSouko.SOUKO_NM)
                m_Nm2 = ""
            Case CdBoxMstType.TokskBnr
                WI_Status = FK02.FK02_Search_TokskBnr(Me.Text, False)
                usrTokskBnr = FK02.gusrFK02_TokskBnr
                If WI_Status = 15 And m_InvalidCdClear = False Then
                Else
                    Me.Text = Trim(usrTokskBnr.BNR_CD)
                End If
                If Me.Text.Trim <> m_PreVal.Trim() Then
                    Me.Modified = True
                    WI_RetTourokuFlag = True
                End If
                ' Classification records carry a single name, BNR_NM, which is placed in both the
                ' Rm and the Nm1 slots.
                If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrTokskBnr.BNR_NM)
                If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrTokskBnr.BNR_NM)
                m_Rm = Trim(usrTokskBnr.BNR_NM)
                m_Nm1 = Trim(usrTokskBnr.BNR_NM)
                m_Nm2 = ""
            Case CdBoxMstType.SirskBnr
                WI_Status = FK02.FK02_Search_SirskBnr(Me.Text, False)
                usrSirskBnr = FK02.gusrFK02_SirskBnr
                If WI_Status = 15 And m_InvalidCdClear = False Then
                Else
                    Me.Text = Trim(usrSirskBnr.BNR_CD)
                End If
                If Me.Text.Trim <> m_PreVal.Trim() Then
                    Me.Modified = True
                    WI_RetTourokuFlag = True
                End If
                If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrSirskBnr.BNR_NM)
                If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrSirskBnr.BNR_NM)
                m_Rm = Trim(usrSirskBnr.BNR_NM)
                m_Nm1 = Trim(usrSirskBnr.BNR_NM)
                m_Nm2 = ""
            Case CdBoxMstType.HinBnr1
                WI_Status = FK02.FK02_Search_HinBnr1(Me.Text, False)
                usrHinBnr = FK02.gusrFK02_HinBnr
                If WI_Status = 15 And m_InvalidCdClear = False Then
                Else
                    Me.Text = Trim(usrHinBnr.BNR_CD)
                End If
                If Me.Text.Trim <> m_PreVal.Trim() Then
                    Me.Modified = True
                    WI_RetTourokuFlag = True
                End If
                ' When the classification 1 code changes, m_PreVal first moves to the new text, so
                ' the repeat check in Validating is skipped. Boxes 2 and 3 are then emptied,
                ' because their codes belonged to the old parent.
                If WI_RetTourokuFlag Then
                    m_PreVal = Me.Text
                    Clear_ChildHinBnr(2)
                    Clear_ChildHinBnr(3)
                End If
                If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrHinBnr.BNR_NM)
                If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrHinBnr.BNR_NM)
                m_Rm = Trim(usrHinBnr.BNR_NM)
                m_Nm1 = Trim(usrHinBnr.BNR_NM)
                m_Nm2 = ""
            Case CdBoxMstType.HinBnr2
                ' With PI_ShowMsg False, the pre-check shows no warning for an empty parent but
                ' empties this box's text, and the block below then clears the names. A missing
                ' parent link still shows the system-error box and leaves the text as it is.
                If PreSansyoCheck_HinBnr2(False) = False Then
                    '２行目でcheckし、入力させない。その後、１行目をcheckし、さらに先の２行目へ入力が進む問題を解決
                    If Me.Text = "" Then
                        If Me.m_RmLbl IsNot Nothing Then m_RmLbl.Text = ""
                        If Me.m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = ""
                        m_Rm = ""
                        m_Nm1 = ""
                        m_Nm2 = ""
                    End If
                Else
                    ' Classification 2 is looked up under the classification 1 code held in the
                    ' linked box; the pre-check has confirmed that link is set and non-empty.
                    WI_Status = FK02.FK02_Search_HinBnr2(Me.m_HinBnrCd1Box.Text, Me.Text, False)
                    usrHinBnr = FK02.gusrFK02_HinBnr
                    If WI_Status = 15 And m_InvalidCdClear = False Then
                    Else
                        Me.Text = Trim(usrHinBnr.BNR_CD)
                    End If
                    If Me.Text.Trim <> m_PreVal.Trim() Then
                        Me.Modified = True
                        WI_RetTourokuFlag = True
                    End If
                    ' Same baseline move as classification 1, but only box 3 is a child and gets
                    ' cleared.
                    If WI_RetTourokuFlag Then
                        m_PreVal = Me.Text
                        Clear_ChildHinBnr(3)
                    End If
                    If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrHinBnr.BNR_NM)
                    If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrHinBnr.BNR_NM)
                    m_Rm = Trim(usrHinBnr.BNR_NM)
                    m_Nm1 = Trim(usrHinBnr.BNR_NM)
                    m_Nm2 = ""
                End If
            Case CdBoxMstType.HinBnr3
                ' Classification 3 needs both parent boxes linked and non-empty; otherwise it is
                ' handled the same way as classification 2.
                If PreSansyoCheck_HinBnr3(False) = False Then
                    '２行目でcheckし、入力させない。その後、１行目をcheckし、さらに先の２行目へ入力が進む問題を解決
                    If Me.Text = "" Then
                        If Me.m_RmLbl IsNot Nothing Then m_RmLbl.Text = ""
                        If Me.m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = ""
                        m_Rm = ""
                        m_Nm1 = ""
                        m_Nm2 = ""
                    End If
                Else
                    ' Looked up under both parent codes; box 3 has no child box to clear, and
                    ' m_PreVal is left for Validating to update.
                    WI_Status = FK02.FK02_Search_HinBnr3(Me.m_HinBnrCd1Box.Text, Me.m_HinBnrCd2Box.Text, Me.Text, False)
                    usrHinBnr = FK02.gusrFK02_HinBnr
                    If WI_Status = 15 And m_InvalidCdClear = False Then
                    Else
                        Me.Text = Trim(usrHinBnr.BNR_CD)
                    End If
                    If Me.Text.Trim <> m_PreVal.Trim() Then
                        Me.Modified = True
                        WI_RetTourokuFlag = True
                    End If
                    If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrHinBnr.BNR_NM)
                    If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrHinBnr.BNR_NM)
                    m_Rm = Trim(usrHinBnr.BNR_NM)
                    m_Nm1 = Trim(usrHinBnr.BNR_NM)
                    m_Nm2 = ""
                End If
            Case CdBoxMstType.Kaisyu
                ' Same flow as the other single-name classification types, with its own record and
                ' global.
                WI_Status = FK02.FK02_Search_Kaisyu(Me.Text, False)
                usrKaisyu = FK02.gusrFK02_Kaisyu
                If WI_Status = 15 And m_InvalidCdClear = False Then
                Else
                    Me.Text = Trim(usrKaisyu.BNR_CD)
                End If
                If Me.Text.Trim <> m_PreVal.Trim() Then
                    Me.Modified = True
                    WI_RetTourokuFlag = True
                End If
                If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrKaisyu.BNR_NM)
                If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrKaisyu.BNR_NM)
                m_Rm = Trim(usrKaisyu.BNR_NM)
                m_Nm1 = Trim(usrKaisyu.BNR_NM)
                m_Nm2 = ""
            Case CdBoxMstType.SeibiBnr
                WI_Status = FK02.FK02_Search_SeibiBnr(Me.Text, False)
                usrSeibiBnr = FK02.gusrFK02_SeibiBnr
                If WI_Status = 15 And m_InvalidCdClear = False Then
                Else
                    Me.Text = Trim(usrSeibiBnr.BNR_CD)
                End If
                If Me.Text.Trim <> m_PreVal.Trim() Then
                    Me.Modified = True
                    WI_RetTourokuFlag = True
                End If
                If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrSeibiBnr.BNR_NM)
                If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrSeibiBnr.BNR_NM)
                m_Rm = Trim(usrSeibiBnr.BNR_NM)
                m_Nm1 = Trim(usrSeibiBnr.BNR_NM)
                m_Nm2 = ""
        End Select
    End Sub

    ''' <summary>
    ''' For Space or F4 in e.KeyCode, opens the FK02 search screen for the current type, with the
    ''' second argument True; other keys do nothing. Status 0 is the only value taken as a
    ''' selection. The chosen code then goes into Text, the raw fields into the cached names and the
    ''' trimmed fields into the labels, and SansyoSelected is raised. Any other status leaves the
    ''' text, labels and Modified untouched.
    ''' </summary>
    Public Sub ShowSansyo(ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim WI_Status As Integer
        Dim WI_SelectTouroku As Boolean
        Dim WI_RetModifyed As Boolean
        Dim WS_Jigyou As String

        WI_SelectTouroku = False
        ' Modified as it stood before the search is the starting point. It becomes True only when
        ' the chosen code differs from the current text, and it is written back after Text is set,
        ' so the Text assignment itself does not decide the flag.
        WI_RetModifyed = Me.Modified
        Select Case e.KeyCode
            Case Keys.Space, Keys.F4
                '参照選択
                If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.Nasi Then
                    WS_Jigyou = ""
                Else
                    WS_Jigyou = gstrInpJigyou
                End If
                Select Case m_TargetMaster
                    Case CdBoxMstType.Toksk
                        ' With m_SeqSansyoGamen True, the billing search screen is shown, and a
                        ' selection is copied into gusrFK02_Toksk so the common code below reads
                        ' it as a customer record.
                        If m_SeqSansyoGamen = False Then
                            WI_Status = FK02.FK02_Search_Toksk(Me.Text, True, m_SiyoFlg, WS_Jigyou)
                        Else
                            WI_Status = FK02.FK02_Search_Seqsk(Me.Text, True, m_SiyoFlg, WS_Jigyou)
                            If WI_Status = 0 Then
                                gusrFK02_Toksk = gusrFK02_Seqsk
                            End If
                        End If
                        If WI_Status = 0 Then
                            WI_SelectTouroku = True
                            usrToksk = FK02.gusrFK02_Toksk
                            ' Compared untrimmed; a different customer clears the site box, just
                            ' as the check does.
                            If Me.Text <> usrToksk.TOKSK_CD Then
                                WI_RetModifyed = True
                                '得意先変わっていたら、配下をクリア
                                If m_GenbaCdBox IsNot Nothing Then
                                    m_GenbaCdBox.Text = ""
                                    m_GenbaCdBox.m_Rm = ""
                                    m_GenbaCdBox.m_Nm1 = ""
                                    m_GenbaCdBox.m_Nm2 = ""
                                    If m_GenbaCdBox.m_RmLbl IsNot Nothing Then m_GenbaCdBox.m_RmLbl.Text = ""
                                    If m_GenbaCdBox.m_Nm1Lbl IsNot Nothing Then m_GenbaCdBox.m_Nm1Lbl.Text = ""
                                    If m_GenbaCdBox.m_Nm2Lbl IsNot Nothing Then m_GenbaCdBox.m_Nm2Lbl.Text = ""
                                End If
                            End If
                            ' Unlike CdCheck, Text and the cached names take the record fields
                            ' untrimmed; only the labels are trimmed.
                            Me.Text = usrToksk.TOKSK_CD
                            m_Rm = usrToksk.TOKSK_RM
                            m_Nm1 = usrToksk.TOKSK_NM1
                            m_Nm2 = usrToksk.TOKSK_NM2

                            If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrToksk.TOKSK_RM)
                            If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrToksk.TOKSK_NM1)
                            If m_Nm2Lbl IsNot Nothing Then m_Nm2Lbl.Text = Trim(usrToksk.TOKSK_NM2)
                            Me.Modified = WI_RetModifyed
                            ' Selecting the whole code means the next keystroke replaces it rather
                            ' than appending to it.
                            Me.SelectAll()
                        End If
                    Case CdBoxMstType.Seqsk
                        WI_Status = FK02.FK02_Search_Seqsk(Me.Text, True, m_SiyoFlg, WS_Jigyou)
                        If WI_Status = 0 Then
                            WI_SelectTouroku = True
                            usrSeqsk = FK02.gusrFK02_Seqsk
                            If Me.Text <> usrSeqsk.SEQSK_CD Then
                                WI_RetModifyed = True
                            End If
                            Me.Text = usrSeqsk.SEQSK_CD
                            m_Rm = usrSeqsk.SEQSK_RM
                            m_Nm1 = usrSeqsk.SEQSK_NM1
                            m_Nm2 = usrSeqsk.SEQSK_NM2

                            If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrSeqsk.SEQSK_RM)
                            If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrSeqsk.SEQSK_NM1)
                            If m_Nm2Lbl IsNot Nothing Then m_Nm2Lbl.Text = Trim(usrSeqsk.SEQSK_NM2)
                            Me.Modified = WI_RetModifyed
                            Me.SelectAll()
                        End If
                    Case CdBoxMstType.Genba
                        '参照画面の前段確認
                        If PreSansyoCheck_Genba(True) = False Then Exit Sub

                        ' The pre-check has confirmed that m_TokskCdBox is linked and non-empty,
                        ' so its text can scope the site search screen. A failed pre-check exits
                        ' the method, and no event is raised.
                        WI_Status = FK02.FK02_Search_Genba(m_TokskCdBox.Text, Me.Text, True, m_SiyoFlg)
                        If WI_Status = 0 Then
                            WI_SelectTouroku = True
                            usrGenba = FK02.gusrFK02_Genba
                            If Me.Text <> usrGenba.GENBA_CD Then
                                WI_RetModifyed = True
                            End If
                            Me.Text = usrGenba.GENBA_CD
                            m_Rm = usrGenba.GENBA_RM
                            m_Nm1 = usrGenba.GENBA_NM1
                            m_Nm2 = usrGenba.GENBA_NM2

                            If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrGenba.GENBA_RM)
                            If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrGenba.GENBA_NM1)
                            If m_Nm2Lbl IsNot Nothing Then m_Nm2Lbl.Text = Trim(usrGenba.GENBA_NM2)
                            Me.Modified = WI_RetModifyed
                            Me.SelectAll()
                        End If
                    Case CdBoxMstType.Sirsk
                        ' With m_SeqSansyoGamen True, the payee search screen is shown and its
                        ' result is copied into FK02.gusrFK02_Sirsk, so the shared code reads it
                        ' as a supplier record.
                        If m_SeqSansyoGamen = False Then
                            WI_Status = FK02.FK02_Search_Sirsk(Me.Text, True, m_SiyoFlg, WS_Jigyou)
                            If WI_Status = 0 Then
                                usrSirsk = FK02.gusrFK02_Sirsk
                            End If
                        Else
                            WI_Status = FK02.FK02_Search_Sihsk(Me.Text, True, m_SiyoFlg, WS_Jigyou)
                            If WI_Status = 0 Then
                                FK02.gusrFK02_Sirsk = FK02.gusrFK02_Sihsk
                            End If
                        End If
                        If WI_Status = 0 Then
                            WI_SelectTouroku = True
                            usrSirsk = FK02.gusrFK02_Sirsk
                            If Me.Text <> usrSirsk.SIRSK_CD Then
                                WI_RetModifyed = True
                            End If
                            Me.Text = usrSirsk.SIRSK_CD
                            m_Rm = usrSirsk.SIRSK_RM
                            m_Nm1 = usrSirsk.SIRSK_NM1
                            m_Nm2 = usrSirsk.SIRSK_NM2

                            If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrSirsk.SIRSK_RM)
                            If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrSirsk.SIRSK_NM1)
                            If m_Nm2Lbl IsNot Nothing Then m_Nm2Lbl.Text = Trim(usrSirsk.SIRSK_NM2)
                            Me.Modified = WI_RetModifyed
                            Me.SelectAll()
                        End If
                    Case CdBoxMstType.Sihsk
                        WI_Status = FK02.FK02_Search_Sihsk(Me.Text, True, m_SiyoFlg, WS_Jigyou)
                        If WI_Status = 0 Then
                            WI_SelectTouroku = True
                            usrSihsk = FK02.gusrFK02_Sihsk
                            If Me.Text <> usrSihsk.SIHSK_CD Then
                                WI_RetModifyed = True
                            End If
                            Me.Text = usrSihsk.SIHSK_CD
                            m_Rm = usrSihsk.SIHSK_RM
                            m_Nm1 = usrSihsk.SIHSK_NM1
                            m_Nm2 = usrSihsk.SIHSK_NM2

                            If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrSihsk.SIHSK_RM)
                            If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrSihsk.SIHSK_NM1)
                            If m_Nm2Lbl IsNot Nothing Then m_Nm2Lbl.Text = Trim(usrSihsk.SIHSK_NM2)
                            Me.Modified = WI_RetModifyed
                            Me.SelectAll()
                        End If
                    Case CdBoxMstType.Nounyu
                        ' Delivery search, with the same empty leading argument as the check and
                        ' the office code from above.
                        WI_Status = FK02.FK02_Search_Nounyusaki("", Me.Text, True, m_SiyoFlg, WS_Jigyou)
                        If WI_Status = 0 Then
                            WI_SelectTouroku = True
                            usrNounyu = FK02.gusrFK02_Nounyu
                            If Me.Text <> usrNounyu.NOUNYU_CD Then
                                WI_RetModifyed = True
                            End If
                            Me.Text = usrNounyu.NOUNYU_CD
                            m_Rm = usrNounyu.NOUNYU_RM
                            m_Nm1 = usrNounyu.NOUNYU_NM1
                            m_Nm2 = usrNounyu.NOUNYU_NM2

                            If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrNounyu.NOUNYU_RM)
                            If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrNounyu.NOUNYU_NM1)
                            If m_Nm2Lbl IsNot Nothing Then m_Nm2Lbl.Text = Trim(usrNounyu.NOUNYU_NM2)
                            Me.Modified = WI_RetModifyed
                            Me.SelectAll()
                        End If
                    Case CdBoxMstType.Hin
                        ' The same shared item search condition as in the check, plus the office
                        ' code. It must be filled before FK02_Search_Hin reads it.
                        gusrFK02_SearchCondHin.Initialize()

                        If m_ZaikoYou Then
                            gusrFK02_SearchCondHin.ZaikoYou = genmFindZaikoYouhi.Need
                        End If
                        gusrFK02_SearchCondHin.TanpinFl = m_TanpinFl
                        gusrFK02_SearchCondHin.JigyouCd = WS_Jigyou

                        If m_ZaikoYou Then
                            WI_Status = FK02.FK02_Search_Hin(Me.Text, True, m_SiyoFlg)
                        Else
                            WI_Status = FK02.FK02_Search_Hin(Me.Text, True, m_SiyoFlg)
                        End If
                        If WI_Status = 0 Then
                            WI_SelectTouroku = True
                            usrHin = FK02.gusrFK02_Hin
                            If Me.Text <> usrHin.HIN_CD Then
                                WI_RetModifyed = True
                            End If
                            Me.Text = usrHin.HIN_CD
                            m_Rm = usrHin.HIN_RM
                            m_Nm1 = usrHin.HIN_NM
                            m_Nm2 = ""

                            If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrHin.HIN_RM)
                            If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrHin.HIN_NM)
                            If m_Nm2Lbl IsNot Nothing Then m_Nm2Lbl.Text = ""
                            Me.Modified = WI_RetModifyed
                            Me.SelectAll()
                        End If
                    Case CdBoxMstType.Tekiyou
                        WI_Status = FK02.FK02_Search_Tekiyou(Me.Text, True)
                        If WI_Status = 0 Then
                            WI_SelectTouroku = True
                            usrTekiyou = FK02.gusrFK02_Tekiyou
                            If Me.Text <> usrTekiyou.TEKI_CD Then
                                WI_RetModifyed = True
                            End If
                            ' For this type, the search writes neither m_Rm nor the Rm label, so
                            ' both keep their earlier values.
                            Me.Text = usrTekiyou.TEKI_CD
                            m_Nm1 = usrTekiyou.TEKI_NM
                            m_Nm2 = ""
                            If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrTekiyou.TEKI_NM)
                            If m_Nm2Lbl IsNot Nothing Then m_Nm2Lbl.Text = ""
                            Me.Modified = WI_RetModifyed
                            Me.SelectAll()

                        End If
                    Case CdBoxMstType.Koza
                        WI_Status = FK02.FK02_Search_Koza(Me.Text, True, m_SiyoFlg)
                        If WI_Status = 0 Then
                            WI_SelectTouroku = True
                            usrKoza = FK02.gusrFK02_Koza
                            If Me.Text <> usrKoza.KOZA_CD Then
                                WI_RetModifyed = True
                            End If
                            ' KOZA_NM fills both name slots, as in the check; m_Nm2 is not reset
                            ' by the search.
                            Me.Text = usrKoza.KOZA_CD
                            m_Rm = usrKoza.KOZA_NM
                            m_Nm1 = usrKoza.KOZA_NM
                            If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrKoza.KOZA_NM)
                            If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrKoza.KOZA_NM)
                            Me.Modified = WI_RetModifyed
                            Me.SelectAll()
                        End If
                    Case CdBoxMstType.Tanto
                        WI_Status = FK02.FK02_Search_Tanto(Me.Text, True, m_SiyoFlg, "", "")
                        If WI_Status = 0 Then
                            WI_SelectTouroku = True
                            usrTanto = FK02.gusrFK02_Tanto
                            If Me.Text <> usrTanto.TAN_CD Then
                                WI_RetModifyed = True
                            End If
                            Me.Text = usrTanto.TAN_CD
                            m_Rm = usrTanto.TAN_RM
                            m_Nm1 = usrTanto.TAN_NM
                            If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrTanto.TAN_RM)
                            If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrTanto.TAN_NM)
                            Me.Modified = WI_RetModifyed
                            Me.SelectAll()
                        End If
                    Case CdBoxMstType.Buka
                        WI_Status = FK02.FK02_Search_Buka(Me.Text, True, "")
                        If WI_Status = 0 Then
                            WI_SelectTouroku = True
                            usrBuka = FK02.gusrFK02_Buka
                            If Me.Text <> usrBuka.BUKA_CD Then
                                WI_RetModifyed = True
                            End If
                            Me.Text = usrBuka.BUKA_CD
                            m_Rm = usrBuka.BUKA_RM
                            m_Nm1 = usrBuka.BUKA_NM
                            If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrBuka.BUKA_RM)
                            If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrBuka.BUKA_NM)
                            Me.Modified = WI_RetModifyed
                            Me.SelectAll()
                        End If
                    Case CdBoxMstType.Jigyou
                        WI_Status = FK02.FK02_Search_Jigyou(Me.Text, True)
                        If WI_Status = 0 Then
                            WI_SelectTouroku = True
                            usrJigyou = FK02.gusrFK02_Jigyou
                            If Me.Text <> usrJigyou.JIGYOU_CD Then
                                WI_RetModifyed = True
                            End If
                            Me.Text = usrJigyou.JIGYOU_CD
                            m_Rm = usrJigyou.JIGYOU_RM
                            m_Nm1 = usrJigyou.JIGYOU_NM
                            If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrJigyou.JIGYOU_RM)
                            If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrJigyou.JIGYOU_NM)
                            Me.Modified = WI_RetModifyed
                            Me.SelectAll()
                        End If
                    Case CdBoxMstType.Souko
                        ' The search screen always passes True as the fourth argument, whatever
                        ' orgGetSoukoZaikoNotNeed holds.
                        WI_Status = FK02.FK02_Search_Souko(Me.Text, True, m_SiyoFlg, True)
                        If WI_Status = 0 Then
                            WI_SelectTouroku = True
                            usrSouko = FK02.gusrFK02_Souko
                            If Me.Text <> usrSouko.SOUKO_CD Then
                                WI_RetModifyed = True
                            End If
                            Me.Text = usrSouko.SOUKO_CD
                            m_Rm = usrSouko.SOUKO_RM
                            m_Nm1 = usrSouko.SOUKO_NM
                            If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrSouko.SOUKO_RM)
                            If m_Nm1Lbl IsNot Nothing Then m_Nm1Lbl.Text = Trim(usrSouko.SOUKO_NM)
                            Me.Modified = WI_RetModifyed
                            Me.SelectAll()
                        End If
                    Case CdBoxMstType.TokskBnr
                        WI_Status = FK02.FK02_Search_TokskBnr(Me.Text, True)
                        If WI_Status = 0 Then
                            WI_SelectTouroku = True
                            usrTokskBnr = FK02.gusrFK02_TokskBnr
                            If Me.Text <> usrTokskBnr.BNR_CD Then
                                WI_RetModifyed = True
                            End If
                            ' Only m_Rm and the Rm label are refreshed here, whereas the check
                            ' also fills m_Nm1 and the Nm1 label.
                            Me.Text = usrTokskBnr.BNR_CD
                            m_Rm = usrTokskBnr.BNR_NM
                            If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrTokskBnr.BNR_NM)
                            Me.Modified = WI_RetModifyed
                            Me.SelectAll()
                        End If
                    Case CdBoxMstType.SirskBnr
                        WI_Status = FK02.FK02_Search_SirskBnr(Me.Text, True)
                        If WI_Status = 0 Then
                            WI_SelectTouroku = True
                            usrSirskBnr = FK02.gusrFK02_SirskBnr
                            If Me.Text <> usrSirskBnr.BNR_CD Then
                                WI_RetModifyed = True
                            End If
                            Me.Text = usrSirskBnr.BNR_CD
                            m_Rm = usrSirskBnr.BNR_NM
                            If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrSirskBnr.BNR_NM)
                            Me.Modified = WI_RetModifyed
                            Me.SelectAll()
                        End If
                    Case CdBoxMstType.HinBnr1
                        WI_Status = FK02.FK02_Search_HinBnr1(Me.Text, True)
                        If WI_Status = 0 Then
                            WI_SelectTouroku = True
                            usrHinBnr = FK02.gusrFK02_HinBnr
                            ' Children 2 and 3 are cleared only when the chosen code differs.
                            ' Unlike the check, m_PreVal is not moved, so the next Validating
                            ' still sees the change and runs the full check.
                            If Me.Text <> usrHinBnr.BNR_CD Then
                                WI_RetModifyed = True
                                Clear_ChildHinBnr(2)
                                Clear_ChildHinBnr(3)
                            End If
                            Me.Text = usrHinBnr.BNR_CD
                            m_Rm = usrHinBnr.BNR_NM
                            If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrHinBnr.BNR_NM)
                            Me.Modified = WI_RetModifyed
                            Me.SelectAll()
                        End If
                    Case CdBoxMstType.HinBnr2
                        '参照画面の前段確認
                        If PreSansyoCheck_HinBnr2(True) = False Then Exit Sub
                        ' With PI_ShowMsg True, an empty parent produces a warning and the search
                        ' screen is not opened; this box's own text is left alone.
                        WI_Status = FK02.FK02_Search_HinBnr2(Me.m_HinBnrCd1Box.Text, Me.Text, True)
                        If WI_Status = 0 Then
                            WI_SelectTouroku = True
                            usrHinBnr = FK02.gusrFK02_HinBnr
                            If Me.Text <> usrHinBnr.BNR_CD Then
                                WI_RetModifyed = True
                                Clear_ChildHinBnr(3)
                            End If
                            Me.Text = usrHinBnr.BNR_CD
                            m_Rm = usrHinBnr.BNR_NM
                            If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrHinBnr.BNR_NM)
                            Me.Modified = WI_RetModifyed
                            Me.SelectAll()
                        End If
                    Case CdBoxMstType.HinBnr3
                        '参照画面の前段確認
                        If PreSansyoCheck_HinBnr3(True) = False Then Exit Sub
                        ' Searched under both parent codes. Both parents were confirmed by the
                        ' pre-check, and there is no child box to clear.
                        WI_Status = FK02.FK02_Search_HinBnr3(Me.m_HinBnrCd1Box.Text, Me.m_HinBnrCd2Box.Text, Me.Text, True)
                        If WI_Status = 0 Then
                            WI_SelectTouroku = True
                            usrHinBnr = FK02.gusrFK02_HinBnr
                            If Me.Text <> usrHinBnr.BNR_CD Then
                                WI_RetModifyed = True
                            End If
                            Me.Text = usrHinBnr.BNR_CD
                            m_Rm = usrHinBnr.BNR_NM
                            If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrHinBnr.BNR_NM)
                            Me.Modified = WI_RetModifyed
                            Me.SelectAll()
                        End If
                    Case CdBoxMstType.Kaisyu
                        WI_Status = FK02.FK02_Search_Kaisyu(Me.Text, True)
                        If WI_Status = 0 Then
                            WI_SelectTouroku = True
                            usrKaisyu = FK02.gusrFK02_Kaisyu
                            If Me.Text <> usrKaisyu.BNR_CD Then
                                WI_RetModifyed = True
                            End If
                            Me.Text = usrKaisyu.BNR_CD
                            m_Rm = usrKaisyu.BNR_NM
                            If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrKaisyu.BNR_NM)
                            Me.Modified = WI_RetModifyed
                            Me.SelectAll()
                        End If
                    Case CdBoxMstType.SeibiBnr
                        WI_Status = FK02.FK02_Search_SeibiBnr(Me.Text, True)
                        If WI_Status = 0 Then
                            WI_SelectTouroku = True
                            usrSeibiBnr = FK02.gusrFK02_SeibiBnr
                            If Me.Text <> usrSeibiBnr.BNR_CD Then
                                WI_RetModifyed = True
                            End If
                            Me.Text = usrSeibiBnr.BNR_CD
                            m_Rm = usrSeibiBnr.BNR_NM
                            If m_RmLbl IsNot Nothing Then m_RmLbl.Text = Trim(usrSeibiBnr.BNR_NM)
                            Me.Modified = WI_RetModifyed
                            Me.SelectAll()
                        End If
                End Select
                ' The event fires once, after the case has finished writing Text, so handlers see
                ' the final code. Failed or cancelled searches and pre-check exits raise nothing.
                If WI_SelectTouroku Then
                    RaiseEvent_SansyoSelected(Me.Text)
                End If
        End Select
    End Sub

    Private Sub Ctl_CdBox_TextChanging(ByVal sender As Object, ByVal e As GrapeCity.Win.Editors.TextChangingEventArgs) Handles Me.TextChanging
        ' e.Result is the text the change would produce, so any typed or pasted input containing a
        ' half-width apostrophe is refused as a whole, with a message. Example: pasting AB'C into
        ' an empty box leaves it empty.
        If e.Result.IndexOf("'") <> -1 Then
            System.Windows.Forms.MessageBox.Show( _
                "半角のシングルクォーテーション[']は入力できません" + vbCrLf + _
                "別の文字（全角のシングルクォーテーション[’]など）を使用してください", _
                "入力禁止文字", _
                System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when m_TokskCdBox is linked and holds text. A missing link always shows a
    ''' system-error box, whatever PI_ShowMsg says. An empty customer code shows a warning when
    ''' PI_ShowMsg is True; otherwise it empties this box's text.
    ''' </summary>
    Private Function PreSansyoCheck_Genba(ByVal PI_ShowMsg As Boolean) As Boolean

        '現場参照前に得意先欄チェックを行う
        Dim WS_Cpation As String
        Dim WB_GoOk As Boolean

        WB_GoOk = False
        WS_Cpation = "現場参照"
        Dim WC_Check As System.Windows.Forms.Control = m_TokskCdBox
        Dim WS_CheckKmk As String = "得意先"
        If WC_Check Is Nothing Then
            'システムエラー
            System.Windows.Forms.MessageBox.Show("システムエラー" + vbCrLf + "現場コード欄に得意先コード欄が設定されていません", WS_Cpation, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        ElseIf WC_Check.Text = "" Then
            '必須入力キー未入力
            If PI_ShowMsg Then
                '２行目でcheckし、入力させない。その後、１行目をcheckし、さらに先の２行目へ入力が進む問題を解決
                System.Windows.Forms.MessageBox.Show(WS_CheckKmk + "コードを指定してください", WS_Cpation, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            Else
                ' In silent mode, the dependent code is emptied rather than left standing without
                ' a parent code.
                Me.Text = ""
            End If
        Else
            WB_GoOk = True
        End If
        Return WB_GoOk
    End Function

    ''' <summary>
    ''' Same rules as the site pre-check, applied to the classification 1 box. The caption uses
    ''' gstrHIN_BNR2 and the warning names gstrHIN_BNR1. CdCheck calls it with False, and ShowSansyo
    ''' with True.
    ''' </summary>
    Private Function PreSansyoCheck_HinBnr2(ByVal PI_ShowMsg As Boolean) As Boolean

        '商品分類２参照前に商品分類１欄チェックを行う
        Dim WS_Cpation As String
        Dim WB_GoOk As Boolean

        WB_GoOk = False
        WS_Cpation = gstrHIN_BNR2 + "参照"
        Dim WC_Check As System.Windows.Forms.Control = m_HinBnrCd1Box
        Dim WS_CheckKmk As String = gstrHIN_BNR1
        If WC_Check Is Nothing Then
            'システムエラー
            System.Windows.Forms.MessageBox.Show("システムエラー" + vbCrLf + "商品分類２に商品分類１コード欄が設定されていません", WS_Cpation, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        ElseIf WC_Check.Text = "" Then
            '必須入力キー未入力
            If PI_ShowMsg Then
                '２行目でcheckし、入力させない。その後、１行目をcheckし、さらに先の２行目へ入力が進む問題を解決
                System.Windows.Forms.MessageBox.Show(WS_CheckKmk + "コードを指定してください", WS_Cpation, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            Else
                ' Silent mode empties classification 2; CdCheck then clears its names because the
                ' text is now empty.
                Me.Text = ""
            End If
        Else
            WB_GoOk = True
        End If
        Return WB_GoOk
    End Function

    ''' <summary>
    ''' Checks box 1 first, then box 2; the first missing link or empty code decides the message or
    ''' the clearing. With both parents empty, only classification 1 is reported.
    ''' </summary>
    Private Function PreSansyoCheck_HinBnr3(ByVal PI_ShowMsg As Boolean) As Boolean

        '商品分類３参照前に商品分類１および２欄チェックを行う
        Dim WS_Cpation As String
        Dim WB_GoOk As Boolean

        WB_GoOk = False
        WS_Cpation = gstrHIN_BNR3 + "参照"
        Dim WC_Check As System.Windows.Forms.Control = m_HinBnrCd1Box
        Dim WS_CheckKmk As String = gstrHIN_BNR1
        If WC_Check Is Nothing Then
            'システムエラー
            System.Windows.Forms.MessageBox.Show("システムエラー" + vbCrLf + "商品分類３に商品分類１コード欄が設定されていません", WS_Cpation, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        ElseIf WC_Check.Text = "" Then
            '必須入力キー未入力
            If PI_ShowMsg Then
                '２行目でcheckし、入力させない。その後、１行目をcheckし、さらに先の２行目へ入力が進む問題を解決
                System.Windows.Forms.MessageBox.Show(WS_CheckKmk + "コードを指定してください", WS_Cpation, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            Else
                Me.Text = ""
            End If
        Else
            ' Reached only when box 1 passed; box 2 is then checked by the same rules, with the
            ' caption unchanged and the warning naming gstrHIN_BNR2.
            WC_Check = m_HinBnrCd2Box
            WS_CheckKmk = gstrHIN_BNR2
            If WC_Check Is Nothing Then
                'システムエラー
                System.Windows.Forms.MessageBox.Show("システムエラー" + vbCrLf + "商品分類３に商品分類２コード欄が設定されていません", WS_Cpation, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            ElseIf WC_Check.Text = "" Then
                '必須入力キー未入力
                If PI_ShowMsg Then
                    '２行目でcheckし、入力させない。その後、１行目をcheckし、さらに先の２行目へ入力が進む問題を解決
                    System.Windows.Forms.MessageBox.Show(WS_CheckKmk + "コードを指定してください", WS_Cpation, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
                Else
                    Me.Text = ""
                End If
            Else
                WB_GoOk = True
            End If
        End If
        Return WB_GoOk
    End Function

    ''' <summary>
    ''' Empties a child classification box, number 2 or 3 (any other number returns at once): its
    ''' text, linked labels and cached names. The child's own check does not run, and its m_PreVal
    ''' is left as it was.
    ''' </summary>
    Private Sub Clear_ChildHinBnr(ByVal PI_HinBnrNo As Integer)
        Dim WC_Box As Ctl_GcCdBox
        Select Case PI_HinBnrNo
            Case 2
                WC_Box = Me.m_HinBnrCd2Box
            Case 3
                WC_Box = Me.m_HinBnrCd3Box
            Case Else
                Exit Sub
        End Select
        ' A parent with no link configured for that child skips the clearing silently.
        If Not WC_Box Is Nothing Then
            WC_Box.Text = ""
            If WC_Box.m_RmLbl IsNot Nothing Then WC_Box.m_RmLbl.Text = ""
            If WC_Box.m_Nm1Lbl IsNot Nothing Then WC_Box.m_Nm1Lbl.Text = ""
            If WC_Box.m_Nm2Lbl IsNot Nothing Then WC_Box.m_Nm2Lbl.Text = ""
            WC_Box.m_Rm = ""
            WC_Box.m_Nm1 = ""
            WC_Box.m_Nm2 = ""
        End If
    End Sub
End Class
