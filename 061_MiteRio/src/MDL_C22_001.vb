' Holds the shared state and helper routines for importing slip data from delimited text files.
' GetKoumoku fills m_Koumoku with the column layout for each slip type. KoumokuChk and
' DeleteKakomi use the column count for the current m_taisyo to check and unquote each split line.
' The AddTo*Lst functions turn codes into master records through on-demand caches, whose positions
' go into the *LstIdx columns that SetData_DataTable creates. Problems are collected per line or
' per slip number in List(Of typImpErr) and written out by the MakeErr* functions. Most functions
' return 0 on success, -255 on an unexpected failure with PO_ErrMsg set, and 15 when a code is
' missing from its master.
Option Explicit On
Option Strict On

Imports System.Text
Imports System.IO
Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Text.RegularExpressions
Imports FarPoint.Win.Spread.Model
Module MDL_C22_001
    ''' <summary>
    ''' Fixed caption strings, one for each read, build, register and delete step and each slip
    ''' type. Nothing in this module reads them.
    ''' </summary>
    Public Const C_NOTICE_READ_TXT As String = "インポートファイルの読み込み"
    Public Const C_NOTICE_MAKE_LST As String = "登録する伝票データの内容を作成"
    Public Const C_NOTICE_INSERT_URI As String = "売上データの登録"
    Public Const C_NOTICE_INSERT_JYU As String = "受注データの登録"
    Public Const C_NOTICE_INSERT_HTU As String = "発注データの登録"
    Public Const C_NOTICE_INSERT_SIR As String = "仕入データの登録"
    Public Const C_NOTICE_INSERT_EST As String = "見積データの登録"
    Public Const C_NOTICE_INSERT_NYK As String = "入金データの登録"
    Public Const C_NOTICE_INSERT_SHA As String = "支払データの登録"
    Public Const C_NOTICE_READ_DATA As String = "削除データの読み込み"
    Public Const C_NOTICE_DELETE_URI As String = "売上データの削除"
    Public Const C_NOTICE_DELETE_JYU As String = "受注データの削除"
    Public Const C_NOTICE_DELETE_HTU As String = "発注データの削除"
    Public Const C_NOTICE_DELETE_MIT As String = "見積データの削除"
    Public Const C_NOTICE_DELETE_SIR As String = "仕入データの削除"
    Public Const C_NOTICE_DELETE_NYK As String = "入金データの削除"
    Public Const C_NOTICE_DELETE_SHA As String = "支払データの削除"

    Public Const C_URI_DENPYOUZEI_HINMEI As String = "消費税"

    ''' <summary>
    ''' Chooses the DataTable column type in SetData_DataTable. dec gives Decimal with default 0,
    ''' int gives Integer with default 0, and intIndex gives Integer with default -1. str and any
    ''' other value give String with default "".
    ''' </summary>
    Public Enum enmColType As Integer
        str = 0
        int = 1
        dec = 2
        intIndex = 3
    End Enum

    ''' <summary>
    ''' Accessor objects shared by the lookups. AddToTokskLst, AddToSirskLst, AddToHinLst,
    ''' AddToHinSyuLst and AddToKazeiLst call g_clsToksk, g_clsSirsk, g_clsHin, g_clsHinSyu and
    ''' g_clsKazei, so these objects must exist before those functions run.
    ''' </summary>
    Public g_clsToksk As CLS_M32_Toksk
    Public g_clsSirsk As CLS_M42_Sirsk
    Public g_clsTan As CLS_M29_Tanto
    Public g_clsHin As CLS_M52_Hin
    Public g_clsKaisyu As CLS_M23_Kaisyu
    Public g_clsHinSyu As CLS_M62_HinSyu
    Public g_clsKazei As CLS_M01_Kazei

    Public g_clsJyu As CLS_D06_Jyu
    Public g_clsUri As CLS_D11_Uri
    Public g_clsHtu As CLS_D21_Htu
    Public g_clsSir As CLS_D31_Sir
    Public g_clsNyk As CLS_D71_Nyk
    Public g_clsSha As CLS_D81_Sha

    ''' <summary>
    ''' Numbering method for each slip type. Initialize sets the defaults, and GetSaibanHou then
    ''' overwrites them from C03_SAIBANOYA.
    ''' </summary>
    Public g_Saiban As typC22Saiban
    Public g_sHinSyuCd_Zei As String = ""

    Public Structure typTaxLine
        Public MeiSeq As Integer
        Public LineZei As Decimal
        Public IkkatuZei As Decimal
        Public Sub Initialize()
            Me.MeiSeq = 0
            Me.LineZei = 0
            Me.IkkatuZei = 0
        End Sub
    End Structure

    Public Structure typBdTotal
        Public LineCnt As Integer
        Public KIN As Decimal
        Public ZEIOFF As Decimal
        Public ZEI As Decimal
        Public IKKATUZEI As Decimal
        Sub Initialize()
            Me.LineCnt = 0
            Me.KIN = 0
            Me.ZEIOFF = 0
            Me.ZEI = 0
            Me.IKKATUZEI = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Lookup caches filled on demand by the matching AddTo*Lst function. Each entry pairs a code
    ''' read from the file with its master record, and an entry's position is the value kept in the
    ''' related *LstIdx DataTable column. The caller must create each list before the first AddTo
    ''' call, because the functions loop over Count. g_KazeiLst and g_HosyoKazeiLst use the same
    ''' entry type but are separate caches.
    ''' </summary>
    Public g_HinLst As List(Of typHin)
    Public g_TanpinLst As List(Of typTanpin)
    Public g_TokskLst As List(Of typTok)
    Public g_GenbaLst As List(Of typGenba)
    Public g_SirskLst As List(Of typSir)
    Public g_TanLst As List(Of typTan)
    Public g_JigyouLst As List(Of typJigyou)
    Public g_SoukoLst As List(Of typSouko)
    Public g_TekiyouLst As List(Of typTekiyou)
    Public g_KozaLst As List(Of typKoza)
    Public g_HinSyuLst As List(Of typHinSyu)
    Public g_KazeiLst As List(Of typKazei)
    Public g_HosyoKazeiLst As List(Of typKazei)
    Public g_KazeiAll() As MDL_FK14.gtypFK14Kazei
    Public g_DenkuAll() As FK07.gtypFK07Denku
    Public m_joken As typJoken
    Public g_SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs

    Public Enum enmStepNo As Integer
        ReadTxt = 0
        MakeLst = 1
        Insert = 2
    End Enum


    Public Enum enmTorikomiErrType As Integer
        SeijoOnly = 0
        AllErr = 1
    End Enum


    ''' <summary>
    ''' Nomal marks a label as a regular import column. The fallback in GetKoumoku keeps only Nomal
    ''' labels, and MakeKoumokuDef sets Key to True only for them.
    ''' </summary>
    Public Enum genmImportFl As Integer
        Nomal = 0
        Imp = 1
    End Enum

    ''' <summary>
    ''' One configured import column. AddSetKoumoku overwrites row with the column's 0-based
    ''' position within its slip type's list, so any row value the caller sets is replaced.
    ''' </summary>
    Public Structure KoumokuDef
        Public row As Integer
        Public ID As String
        Public Key As Boolean
        Public JpnNm As String
        Public colType As enmColType
        Public isHdCol As Boolean
        Public Sub Initialize()
            Me.row = 0
            Me.ID = ""
            Me.Key = False
            Me.JpnNm = ""
            Me.colType = enmColType.str
            Me.isHdCol = False
        End Sub
    End Structure

    ''' <summary>
    ''' Column layouts, one list per slip type. The lists start as Nothing in a fresh structure, so
    ''' Initialize must run before AddSetKoumoku or any Count is read.
    ''' </summary>
    Public Structure Koumoku
        Public Koumoku_Mit As List(Of KoumokuDef)
        Public Koumoku_Jyu As List(Of KoumokuDef)
        Public Koumoku_Uri As List(Of KoumokuDef)
        Public Koumoku_Htu As List(Of KoumokuDef)
        Public Koumoku_Sir As List(Of KoumokuDef)
        Public Koumoku_Nyk As List(Of KoumokuDef)
        Public Koumoku_Sha As List(Of KoumokuDef)
        ''' <summary>
        ''' Creates new empty lists, which discards any layout built earlier. GetKoumoku relies on
        ''' this so that it rebuilds from scratch each time it runs.
        ''' </summary>
        Public Sub Initialize()
            Koumoku_Mit = New List(Of KoumokuDef)
            Koumoku_Jyu = New List(Of KoumokuDef)
            Koumoku_Uri = New List(Of KoumokuDef)
            Koumoku_Htu = New List(Of KoumokuDef)
            Koumoku_Sir = New List(Of KoumokuDef)
            Koumoku_Nyk = New List(Of KoumokuDef)
            Koumoku_Sha = New List(Of KoumokuDef)
        End Sub
        ''' <summary>
        ''' Appends a definition to the list for the given slip type. Any other PI_Taisyo value is
        ''' dropped without an error. PI_KoumokuDef is a structure passed ByVal, so setting row
        ''' changes only the copy that is stored, not the caller's variable.
        ''' </summary>
        Public Sub AddSetKoumoku(ByVal PI_Taisyo As MDL_C22_Main.enmTaisyo _
                               , ByVal PI_KoumokuDef As MDL_C22_001.KoumokuDef)
            Select Case PI_Taisyo
                Case MDL_C22_Main.enmTaisyo.Mit
                    ' row takes the count before the add, so it always equals the new entry's
                    ' index. The first entry gets 0 and the third gets 2.
                    PI_KoumokuDef.row = Koumoku_Mit.Count
                    Koumoku_Mit.Add(PI_KoumokuDef)
                Case MDL_C22_Main.enmTaisyo.Jyu
                    PI_KoumokuDef.row = Koumoku_Jyu.Count
                    Koumoku_Jyu.Add(PI_KoumokuDef)
                Case MDL_C22_Main.enmTaisyo.Uri
                    PI_KoumokuDef.row = Koumoku_Uri.Count
                    Koumoku_Uri.Add(PI_KoumokuDef)
                Case MDL_C22_Main.enmTaisyo.Htu
                    PI_KoumokuDef.row = Koumoku_Htu.Count
                    Koumoku_Htu.Add(PI_KoumokuDef)
                Case MDL_C22_Main.enmTaisyo.Sir
                    PI_KoumokuDef.row = Koumoku_Sir.Count
                    Koumoku_Sir.Add(PI_KoumokuDef)
                Case MDL_C22_Main.enmTaisyo.Nyk
                    PI_KoumokuDef.row = Koumoku_Nyk.Count
                    Koumoku_Nyk.Add(PI_KoumokuDef)
                Case MDL_C22_Main.enmTaisyo.Sha
                    PI_KoumokuDef.row = Koumoku_Sha.Count
                    Koumoku_Sha.Add(PI_KoumokuDef)
            End Select
        End Sub

    End Structure

    ''' <summary>
    ''' Filled by GetKoumoku. KoumokuChk, DeleteKakomi and ChkImpKoumoku read it for the current
    ''' m_taisyo.
    ''' </summary>
    Public m_Koumoku As Koumoku

    ''' <summary>
    ''' One candidate column as the label lists describe it. labelTag is the ID matched against
    ''' configured IDs and becomes the DataTable column name in SetData_DataTable. colType picks the
    ''' column type, and isSelected is set by SetKoumokuSelected. Initialize sets labelVisible to
    ''' True, whereas a default instance leaves it False.
    ''' </summary>
    Public Structure KoumokuLabel
        Public isKoumokuType As Integer
        Public labelPoint As Point
        Public labelText As String
        Public labelTag As String
        Public labelVisible As Boolean
        Public colType As enmColType
        Public isHdCol As Boolean
        Public isSelected As Boolean
        Public Sub Initialize()
            Me.isKoumokuType = 0
            Me.labelPoint = New Point
            Me.labelText = ""
            Me.labelTag = ""
            Me.labelVisible = True
            Me.colType = enmColType.str
            Me.isHdCol = False
            Me.isSelected = False
        End Sub
    End Structure

    ''' <summary>
    ''' Only the Jyu and Uri label lists exist. MakeKoumokuDef, SetKoumokuSelected and
    ''' IsKoumokuSelected therefore find labels only for those two slip types.
    ''' </summary>
    Public g_labelList_Jyu As New List(Of KoumokuLabel)
    Public g_labelList_Uri As New List(Of KoumokuLabel)

    ''' <summary>
    ''' Collects messages for one import line (LineNo) or one slip number (DenNo). A copy taken from
    ''' a List still points to the same Errors list, so the Add* routines can append through the
    ''' indexer without writing the structure back.
    ''' </summary>
    Public Structure typImpErr
        Public LineNo As Integer
        Public DenNo As String
        Public Errors As List(Of String)
        ''' <summary>
        ''' A default instance has Errors = Nothing, so this must run before any message is added.
        ''' The routines that create entries call it for that reason.
        ''' </summary>
        Public Sub Initialize()
            Me.LineNo = 0
            Me.DenNo = ""
            Me.Errors = New List(Of String)
            Me.Errors.Clear()
        End Sub
    End Structure

    Public Structure typImpErr_Den
        Public Imp_Key As String
        Public Sub Initialize()
            Me.Imp_Key = ""
        End Sub
    End Structure

    ''' <summary>
    ''' This and the following cache entry types each pair a lookup code with a master record.
    ''' Initialize blanks the code, creates the record and initializes it, so an entry that fails
    ''' lookup still holds an empty, initialized record.
    ''' </summary>
    Public Structure typTok
        Public TokskCd As String
        Public TokskMst As CLS_M32_Toksk.gtypToksk
        Public Sub Initialize()
            Me.TokskCd = ""
            Me.TokskMst = New CLS_M32_Toksk.gtypToksk
            Me.TokskMst.Initialize(False)
        End Sub
    End Structure

    Public Structure typGenba
        Public TokskCd As String
        Public GenbaCd As String
        Public GenbaMst As FK02.gtypGenba_Rec
        Public Sub Initialize()
            Me.TokskCd = ""
            Me.GenbaCd = ""
            Me.GenbaMst = New FK02.gtypGenba_Rec
            Me.GenbaMst.Initialize()
        End Sub
    End Structure

    Public Structure typSir
        Public SirskCd As String
        Public SirskMst As CLS_M42_Sirsk.gtypSirsk
        Public Sub Initialize()
            Me.SirskCd = ""
            Me.SirskMst = New CLS_M42_Sirsk.gtypSirsk
            Me.SirskMst.Initialize(False)
        End Sub
    End Structure

    Public Structure typTan
        Public TanCd As String
        Public TanMst As FK02.gtypTanto_Rec
        Public Sub Initialize()
            Me.TanCd = ""
            Me.TanMst = New FK02.gtypTanto_Rec
            Me.TanMst.Initialize()
        End Sub
    End Structure

    Public Structure typJigyou
        Public JigyouCd As String
        Public JigyouMst As FK02.gtypJigyou_Rec
        Public Sub Initialize()
            Me.JigyouCd = ""
            Me.JigyouMst = New FK02.gtypJigyou_Rec
            Me.JigyouMst.Initialize()
        End Sub
    End Structure

    Public Structure typHin
        Public HinCd As String
        Public HinMst As CLS_M52_Hin.gtypHin
        Public Sub Initialize()
            Me.HinCd = ""
            Me.HinMst = New CLS_M52_Hin.gtypHin
            Me.HinMst.Initialize(False)
        End Sub
    End Structure

    Public Structure typTanpin
        Public HinCd As String
        Public KanriNo As String
        Public TanpinMst As FK02.gtypTanpin_Rec
        Public Sub Initialize()
            Me.HinCd = ""
            Me.KanriNo = ""
            Me.TanpinMst = New FK02.gtypTanpin_Rec
            Me.TanpinMst.Initialize()
        End Sub
    End Structure

    Public Structure typSouko
        Public SoukoCd As String
        Public SoukoMst As FK02.gtypSouko_Rec
        Public Sub Initialize()
            Me.SoukoCd = ""
            Me.SoukoMst = New FK02.gtypSouko_Rec
            Me.SoukoMst.Initialize()
        End Sub
    End Structure

    Public Structure typTekiyou
        Public TekiyouCd As String
        Public TekiyouMst As FK02.gtypTekiyou_Rec
        Public Sub Initialize()
            Me.TekiyouCd = ""
            Me.TekiyouMst = New FK02.gtypTekiyou_Rec
            Me.TekiyouMst.Initialize()
        End Sub
    End Structure

    Public Structure typKoza
        Public KozaCd As String
        Public KozaMst As FK02.gtypKoza_Rec
        Public Sub Initialize()
            Me.KozaCd = ""
            Me.KozaMst = New FK02.gtypKoza_Rec
            Me.KozaMst.Initialize()
        End Sub
    End Structure

    Public Structure typHinSyu
        Public HinSyuCd As String
        Public HinSyuMst As CLS_M62_HinSyu.gtypHinSyu
        Public Sub Initialize()
            Me.HinSyuCd = ""
            Me.HinSyuMst = New CLS_M62_HinSyu.gtypHinSyu
            Me.HinSyuMst.Initialize()
        End Sub
    End Structure

    Public Structure typKazei
        Public KazeiCd As String
        Public KazeiMst As CLS_M01_Kazei.gtypKazeiHd
        Public Sub Initialize()
            Me.KazeiCd = ""
            Me.KazeiMst = New CLS_M01_Kazei.gtypKazeiHd
            Me.KazeiMst.Initialize()
        End Sub
    End Structure

    ''' <summary>
    ''' Numbering method per slip type. Initialize sets every type to EikyuRenban, and those values
    ''' stay in place for any type that GetSaibanHou does not reach.
    ''' </summary>
    Public Structure typC22Saiban
        Public SaibanHou_Mit As FKDef.genmSaibanHou
        Public SaibanHou_Jyu As FKDef.genmSaibanHou
        Public SaibanHou_Uri As FKDef.genmSaibanHou
        Public SaibanHou_Htu As FKDef.genmSaibanHou
        Public SaibanHou_Sir As FKDef.genmSaibanHou
        Public SaibanHou_Nyk As FKDef.genmSaibanHou
        Public SaibanHou_Sha As FKDef.genmSaibanHou
        Public Sub Initialize()
            Me.SaibanHou_Mit = FKDef.genmSaibanHou.EikyuRenban
            Me.SaibanHou_Jyu = FKDef.genmSaibanHou.EikyuRenban
            Me.SaibanHou_Uri = FKDef.genmSaibanHou.EikyuRenban
            Me.SaibanHou_Htu = FKDef.genmSaibanHou.EikyuRenban
            Me.SaibanHou_Sir = FKDef.genmSaibanHou.EikyuRenban
            Me.SaibanHou_Nyk = FKDef.genmSaibanHou.EikyuRenban
            Me.SaibanHou_Sha = FKDef.genmSaibanHou.EikyuRenban
        End Sub
    End Structure

    ''' <summary>
    ''' Initialize sets the error type to SeijoOnly and leaves both range strings blank.
    ''' </summary>
    Public Structure typJoken
        Public TorikomiErrType As enmTorikomiErrType
        Public TorikomiYmdFr As String
        Public TorikomiYmdTo As String
        Public Sub Initialize()
            Me.TorikomiErrType = enmTorikomiErrType.SeijoOnly
            Me.TorikomiYmdFr = ""
            Me.TorikomiYmdTo = ""
        End Sub
    End Structure

    Public Sub AddToImpErrLst(ByRef PO_ImpErrLst As List(Of typImpErr) _
                            , ByVal PI_LineNo As Integer, ByVal PI_ErrMsg As String)
        Dim stImpErr As New typImpErr
        Dim idx As Integer = -1

        For i As Integer = 0 To PO_ImpErrLst.Count - 1
            If PO_ImpErrLst(i).LineNo = PI_LineNo Then
                idx = i
                Exit For
            End If
        Next
        ' idx stays -1 only when no entry for this line exists yet.
        If idx = -1 Then
            stImpErr.Initialize()
            stImpErr.LineNo = PI_LineNo
            stImpErr.Errors.Add(PI_ErrMsg)
            PO_ImpErrLst.Add(stImpErr)
        Else
            ' The indexer returns a copy of the structure, but the copy's Errors refers to the
            ' same List, so the message is kept in the stored entry.
            PO_ImpErrLst(idx).Errors.Add(PI_ErrMsg)
        End If
    End Sub

    ''' <summary>
    ''' Same grouping as AddToImpErrLst but keyed by slip number, for delete processing. The
    ''' comparison is exact with no trimming, so "001" and " 001" produce two separate entries.
    ''' </summary>
    Public Sub AddToImpDataErrLst_Delete(ByRef PO_ImpErrLst_Delete As List(Of typImpErr) _
                            , ByVal PI_DenNo As String, ByVal PI_ErrMsg As String)
        Dim stImpErr As New typImpErr
        Dim idx As Integer = -1

        For i As Integer = 0 To PO_ImpErrLst_Delete.Count - 1
            If PO_ImpErrLst_Delete(i).DenNo = PI_DenNo Then
                idx = i
                Exit For
            End If
        Next
        If idx = -1 Then
            stImpErr.Initialize()
            stImpErr.DenNo = PI_DenNo
            stImpErr.Errors.Add(PI_ErrMsg)
            PO_ImpErrLst_Delete.Add(stImpErr)
        Else
            PO_ImpErrLst_Delete(idx).Errors.Add(PI_ErrMsg)
        End If
    End Sub


    Public Function MakeErrLogFile(ByVal PI_ErrLst As List(Of typImpErr) _
                                 , ByVal PI_ErrLogFullPath As String) As Integer
        MakeErrLogFile = -255
        Dim swTxtFile As StreamWriter = Nothing

        Try

            ' Opening the file can throw for a bad path or a locked file. That lands in the empty
            ' Catch and leaves the result at -255.
            swTxtFile = My.Computer.FileSystem.OpenTextFileWriter(PI_ErrLogFullPath, False, System.Text.Encoding.Default)
            For i As Integer = 0 To PI_ErrLst.Count - 1
                swTxtFile.WriteLine("")
                swTxtFile.WriteLine("<" & PI_ErrLst(i).LineNo & "行目>")
                With PI_ErrLst(i)
                    For j As Integer = 0 To .Errors.Count - 1
                        swTxtFile.WriteLine("・" + .Errors(j))
                    Next
                End With

            Next
            ' Reached only after every entry has been written. A failure partway through leaves a
            ' partial file and returns -255.
            MakeErrLogFile = 0
        Catch ex As Exception

        Finally
            ' Close runs in Finally so the handle is released even after a write failure. An error
            ' from Close itself is ignored and does not change the result.
            Try
                If swTxtFile IsNot Nothing Then
                    swTxtFile.Close()
                    swTxtFile = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Same layout as MakeErrLogFile but for delete processing. The header is "&lt; DenNo &gt;"
    ''' with spaces inside the brackets, because entries are grouped by slip number rather than
    ''' line.
    ''' </summary>
    Public Function MakeErrLogFile_Delete(ByVal PI_ErrLst As List(Of typImpErr) _
                                 , ByVal PI_ErrLogFullPath As String) As Integer
        MakeErrLogFile_Delete = -255
        Dim swTxtFile As StreamWriter = Nothing

        Try

            swTxtFile = My.Computer.FileSystem.OpenTextFileWriter(PI_ErrLogFullPath, False, System.Text.Encoding.Default)
            For i As Integer = 0 To PI_ErrLst.Count - 1
                swTxtFile.WriteLine("")
                ' DenNo is the grouping key set by AddToImpDataErrLst_Delete. Entries built by
                ' line number would print an empty header here.
                swTxtFile.WriteLine("< " & PI_ErrLst(i).DenNo & " >")
                With PI_ErrLst(i)
                    For j As Integer = 0 To .Errors.Count - 1
                        swTxtFile.WriteLine("・" + .Errors(j))
                    Next
                End With

            Next
            MakeErrLogFile_Delete = 0
        Catch ex As Exception

        Finally
            Try
                If swTxtFile IsNot Nothing Then
                    swTxtFile.Close()
                    swTxtFile = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function


    ''' <summary>
    ''' Writes only the message texts, one per output line, with no headers or blank lines. The
    ''' entry and message order are the same as in the list. The file is overwritten and the return
    ''' codes match MakeErrLogFile.
    ''' </summary>
    Public Function MakeErrImportFile(ByVal PI_ErrImportLst As List(Of typImpErr) _
                                      , ByVal PI_ErrLogFullPath As String) As Integer
        MakeErrImportFile = -255
        Dim swTxtFile As StreamWriter = Nothing

        Try

            swTxtFile = My.Computer.FileSystem.OpenTextFileWriter(PI_ErrLogFullPath, False, System.Text.Encoding.Default)
            For i As Integer = 0 To PI_ErrImportLst.Count - 1
                With PI_ErrImportLst(i)
                    For j As Integer = 0 To .Errors.Count - 1
                        ' Appending "" does not change the text. Each message is written exactly
                        ' as stored.
                        swTxtFile.WriteLine(.Errors(j) + "")
                    Next
                End With
            Next
            MakeErrImportFile = 0
        Catch ex As Exception

        Finally
            Try
                If swTxtFile IsNot Nothing Then
                    swTxtFile.Close()
                    swTxtFile = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function


    ''' <summary>
    ''' Same grouping as AddToImpErrLst but into a list the caller passes for warnings. This keeps
    ''' warnings and errors apart when they are counted or written.
    ''' </summary>
    Public Sub AddToImpWrnLst(ByRef PO_ImpWrnLst As List(Of typImpErr) _
                            , ByVal PI_LineNo As Integer, ByVal PI_WrnMsg As String)
        Dim stImpWrn As New typImpErr
        Dim idx As Integer = -1

        For i As Integer = 0 To PO_ImpWrnLst.Count - 1
            If PO_ImpWrnLst(i).LineNo = PI_LineNo Then
                idx = i
                Exit For
            End If
        Next
        If idx = -1 Then
            stImpWrn.Initialize()
            stImpWrn.LineNo = PI_LineNo
            stImpWrn.Errors.Add(PI_WrnMsg)
            PO_ImpWrnLst.Add(stImpWrn)
        Else
            PO_ImpWrnLst(idx).Errors.Add(PI_WrnMsg)
        End If
    End Sub

    ''' <summary>
    ''' 得意先リストに追加
    ''' </summary>
    ''' <returns>-255:想定外のエラー
    ''' 0:得意先マスタを読み込んで　得意先リストに追加
    ''' 0以外:マスタ検索時のエラー</returns>
    ''' <remarks></remarks>
    Public Function AddToTokskLst(ByVal PI_ImpCd As String _
                                , ByRef PO_TokskLst As List(Of typTok) _
                                , ByRef PO_TokskLstIdx As Integer _
                                , ByRef PO_ImpErrLst As List(Of typImpErr) _
                                , ByVal PI_Row As Integer _
                                , ByRef PO_ErrMsg As String) As Integer
        ' -255 is the default, so any early Exit Function or exception reports an unexpected
        ' failure unless a later line sets 0 or 15.
        AddToTokskLst = -255
        Dim RtnSts As Integer
        Dim stToksk As New typTok
        Try
            ' The outputs are reset first so that a caller reusing its variables across rows never
            ' sees an index or message left from an earlier row.
            PO_TokskLstIdx = -1
            PO_ErrMsg = ""

            ' Cache lookup. The input is trimmed and stored codes were trimmed when added, so "
            ' A01" and "A01" hit the same entry and the master is read only once per code.
            For i As Integer = 0 To PO_TokskLst.Count - 1
                If PO_TokskLst(i).TokskCd = PI_ImpCd.Trim Then
                    PO_TokskLstIdx = i
                    Exit For
                End If
            Next

            If PO_TokskLstIdx = -1 Then
                stToksk.Initialize()
                stToksk.TokskCd = PI_ImpCd.Trim
                ' The lookup uses the trimmed code and passes defFindSiyoKbn.All as the usage
                ' filter.
                RtnSts = g_clsToksk.GetOneToksk(PI_ImpCd.Trim, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
                If RtnSts <> -255 Then
                    Select Case RtnSts
                        Case 0
                            ' On 0 the record is taken from g_clsToksk.myData right after the
                            ' call. It must be taken before any other lookup goes through
                            ' g_clsToksk.
                            stToksk.TokskMst = g_clsToksk.myData
                        Case 15
                            ' 15 means the code was not found. The error goes to PI_Row + 1, which
                            ' turns the caller's 0-based row into the 1-based line number used in
                            ' the log. Nothing is cached, so a later row with the same unknown
                            ' code is looked up and reported again.
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                                     , "インポートデータの得意先コードが得意先マスタに存在しません。")
                            AddToTokskLst = 15
                            Exit Function
                    End Select
                Else
                    ' A -255 from the accessor leaves the result at -255. PO_ErrMsg keeps whatever
                    ' text the accessor wrote into it.
                    Exit Function
                End If

                ' The new entry is appended and its index returned. Nothing in this module removes
                ' entries, so a stored index keeps pointing to the same customer for the rest of
                ' the import.
                PO_TokskLst.Add(stToksk)
                PO_TokskLstIdx = PO_TokskLst.Count - 1
            End If

            AddToTokskLst = 0

        Catch ex As Exception
            ' The catch blocks throughout this module build the message from the exception text, a
            ' blank line, and the declaring type and method name read from the current stack
            ' frame.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
             + st.GetMethod.Name
        End Try
        Return AddToTokskLst
    End Function

    ''' <summary>
    ''' 現場リストに追加
    ''' </summary>
    ''' <returns>-255:想定外のエラー
    ''' 0:現場マスタを読み込んで　現場リストに追加
    ''' 0以外:マスタ検索時のエラー</returns>
    ''' <remarks></remarks>
    Public Function AddToGenbaLst(ByVal PI_ImpTokskCd As String, ByVal PI_ImpCd As String _
                                , ByRef PO_GenbaLst As List(Of typGenba) _
                                , ByRef PO_GenbaLstIdx As Integer _
                                , ByRef PO_ImpErrLst As List(Of typImpErr) _
                                , ByVal PI_Row As Integer _
                                , ByRef PO_ErrMsg As String) As Integer
        ' Site lookup. The cache key is the pair of trimmed customer code and site code, so the
        ' same site code under two customers produces two entries. The return codes match
        ' AddToTokskLst.
        AddToGenbaLst = -255
        Dim RtnSts As Integer
        Dim stGenba As New typGenba
        Try
            PO_GenbaLstIdx = -1
            PO_ErrMsg = ""

            For i As Integer = 0 To PO_GenbaLst.Count - 1
                ' Both parts of the key must match. A cached site found under a different customer
                ' does not count as a hit.
                If PO_GenbaLst(i).TokskCd = PI_ImpTokskCd.Trim AndAlso PO_GenbaLst(i).GenbaCd = PI_ImpCd.Trim Then
                    PO_GenbaLstIdx = i
                    Exit For
                End If
            Next

            ' A blank customer code is rejected before any search. It returns 15 with the same
            ' message as a missing pair, and nothing is added to the cache.
            If PI_ImpTokskCd.Trim = "" Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                         , "インポートデータの得意先コード・現場コードが現場マスタに存在しません。")
                AddToGenbaLst = 15
                Exit Function
            ElseIf PO_GenbaLstIdx = -1 Then
                ' Only 0 counts as found. 15 records the line error, and any other non-zero result
                ' exits with -255 and adds nothing to the error list.
                RtnSts = FK02_Search_Genba(PI_ImpTokskCd.Trim, PI_ImpCd.Trim, False, FK02Siyokbn.SiyoAll)
                If RtnSts <> 0 Then
                    If RtnSts = 15 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                                 , "インポートデータの得意先コード・現場コードが現場マスタに存在しません。")
                        AddToGenbaLst = 15
                    End If
                    Exit Function
                End If
                stGenba.Initialize()
                stGenba.TokskCd = PI_ImpTokskCd.Trim
                stGenba.GenbaCd = PI_ImpCd.Trim
                ' The record is copied from gusrFK02_Genba immediately after the search, before
                ' any other search can run.
                stGenba.GenbaMst = gusrFK02_Genba

                PO_GenbaLst.Add(stGenba)
                PO_GenbaLstIdx = PO_GenbaLst.Count - 1
            End If

            AddToGenbaLst = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
             + st.GetMethod.Name
        End Try
        Return AddToGenbaLst
    End Function

    ''' <summary>
    ''' 仕入先リストに追加
    ''' </summary>
    ''' <returns>-255:想定外のエラー
    ''' 0:仕入先マスタを読み込んで　仕入先リストに追加
    ''' 0以外:マスタ検索時のエラー</returns>
    ''' <remarks></remarks>
    Public Function AddToSirskLst(ByVal PI_ImpCd As String _
                                , ByRef PO_SirskLst As List(Of typSir) _
                                , ByRef PO_SirskLstIdx As Integer _
                                , ByRef PO_ImpErrLst As List(Of typImpErr) _
                                , ByVal PI_Row As Integer _
                                , ByRef PO_ErrMsg As String) As Integer
        ' Supplier lookup with the same cache, trimming and return-code pattern as AddToTokskLst,
        ' using g_clsSirsk and its myData record.
        AddToSirskLst = -255
        Dim RtnSts As Integer
        Dim stSirsk As New typSir
        Try
            PO_SirskLstIdx = -1
            PO_ErrMsg = ""

            For i As Integer = 0 To PO_SirskLst.Count - 1
                If PO_SirskLst(i).SirskCd = PI_ImpCd.Trim Then
                    PO_SirskLstIdx = i
                    Exit For
                End If
            Next

            If PO_SirskLstIdx = -1 Then
                stSirsk.Initialize()
                stSirsk.SirskCd = PI_ImpCd.Trim
                ' The lookup uses the trimmed code with defFindSiyoKbn.All. On 0 the record is
                ' taken from g_clsSirsk.myData right after the call.
                RtnSts = g_clsSirsk.GetOneSirsk(PI_ImpCd.Trim, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
                If RtnSts <> -255 Then
                    Select Case RtnSts
                        Case 0
                            stSirsk.SirskMst = g_clsSirsk.myData
                        Case 15
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                                     , "インポートデータの仕入先コードが仕入先マスタに存在しません。")
                            AddToSirskLst = 15
                            Exit Function
                    End Select
                Else
                    Exit Function
                End If

                PO_SirskLst.Add(stSirsk)
                PO_SirskLstIdx = PO_SirskLst.Count - 1
            End If

            AddToSirskLst = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
             + st.GetMethod.Name
        End Try
        Return AddToSirskLst
    End Function

    ''' <summary>
    ''' 担当者リストに追加
    ''' </summary>
    ''' <returns>-255:想定外のエラー
    ''' 0:担当者マスタを読み込んで　担当者リストに追加
    ''' 0以外:マスタ検索時のエラー</returns>
    ''' <remarks></remarks>
    Public Function AddToTanLst(ByVal PI_ImpCd As String _
                                , ByRef PO_TanLst As List(Of typTan) _
                                , ByRef PO_TanLstIdx As Integer _
                                , ByRef PO_ImpErrLst As List(Of typImpErr) _
                                , ByVal PI_Row As Integer _
                                , ByRef PO_ErrMsg As String) As Integer

        ' Staff lookup. The comparison trims both the stored and the input code, so the stored
        ' code can keep the raw input and " T1" and "T1" still share one entry. The result is set
        ' through the function name, so it returns 0, 15 or -255 even without a Return statement.
        AddToTanLst = -255
        Dim RtnSts As Integer
        Dim stTan As New typTan
        Try
            PO_TanLstIdx = -1
            PO_ErrMsg = ""

            For i As Integer = 0 To PO_TanLst.Count - 1
                ' Trimming both sides here is what makes the untrimmed code stored further down
                ' still match later lookups.
                If PO_TanLst(i).TanCd.Trim = PI_ImpCd.Trim Then
                    PO_TanLstIdx = i
                    Exit For
                End If
            Next

            If PO_TanLstIdx = -1 Then
                ' The two trailing "" arguments are passed as they are. Only 0 counts as found. 15
                ' records the line error, and any other result exits with -255.
                RtnSts = FK02_Search_Tanto(PI_ImpCd.Trim, False, FK02Siyokbn.SiyoAll, "", "")
                If RtnSts <> 0 Then
                    If RtnSts = 15 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                                     , "インポートデータの営業担当コードが担当者マスタに存在しません。")
                        AddToTanLst = 15
                    End If
                    Exit Function
                End If

                ' The raw input, spaces included, is stored as the key. The cache comparison above
                ' trims both sides, so it still matches.
                stTan.TanCd = PI_ImpCd
                stTan.TanMst = gusrFK02_Tanto
                PO_TanLst.Add(stTan)
                PO_TanLstIdx = PO_TanLst.Count - 1
            End If

            AddToTanLst = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
             + st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 事業所リストに追加
    ''' </summary>
    ''' <returns>-255:想定外のエラー
    ''' 0：事業所マスタを読み込んで事業所リストに追加
    ''' 0以外:マスタ検索時のエラー</returns>
    ''' <remarks></remarks>
    Public Function AddToJigyouLst(ByVal PI_ImpCd As String _
                                   , ByRef PO_JigyouLst As List(Of typJigyou) _
                                   , ByRef PO_JigyouLstIdx As Integer _
                                   , ByRef PO_ImpErrLst As List(Of typImpErr) _
                                   , ByVal PI_Row As Integer _
                                   , ByRef PO_ErrMsg As String) As Integer

        ' Office lookup with the same pattern as AddToTanLst: a two-sided trimmed comparison, the
        ' raw code stored, and the record taken from gusrFK02_Jigyou after a successful search.
        AddToJigyouLst = -255
        Dim RtnSts As Integer
        Dim stJigyou As New typJigyou
        Try
            PO_JigyouLstIdx = -1
            PO_ErrMsg = ""

            For i As Integer = 0 To PO_JigyouLst.Count - 1
                ' Both sides are trimmed, so codes that differ only in spaces share one cached
                ' entry.
                If PO_JigyouLst(i).JigyouCd.Trim = PI_ImpCd.Trim Then
                    PO_JigyouLstIdx = i
                    Exit For
                End If
            Next

            If PO_JigyouLstIdx = -1 Then

                ' Only 0 counts as found. 15 adds the line error, and any other result exits with
                ' -255 and logs nothing.
                RtnSts = FK02_Search_Jigyou(PI_ImpCd.Trim, False)

                If RtnSts <> 0 Then

                    If RtnSts = 15 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                                                 , "インポートデータの事業所コードが事業所マスタに存在しません。")
                        AddToJigyouLst = 15
                    End If
                    Exit Function
                End If
                stJigyou.JigyouCd = PI_ImpCd
                stJigyou.JigyouMst = gusrFK02_Jigyou

                PO_JigyouLst.Add(stJigyou)
                PO_JigyouLstIdx = PO_JigyouLst.Count - 1
            End If

            AddToJigyouLst = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
             + st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 商品リストに追加
    ''' </summary>
    ''' <returns>-255:想定外のエラー
    ''' 0:商品マスタを読み込んで　商品リストに追加
    ''' 0以外:マスタ検索時のエラー</returns>
    ''' <remarks></remarks>
    Public Function AddToHinLst(ByVal PI_ImpCd As String _
                                , ByRef PO_HinLst As List(Of typHin) _
                                , ByRef PO_HinLstIdx As Integer _
                                , ByRef PO_ImpErrLst As List(Of typImpErr) _
                                , ByVal PI_Row As Integer _
                                , ByRef PO_ErrMsg As String) As Integer
        ' Product lookup. GetOneHin writes the master straight into stHin.HinMst through its ByRef
        ' argument, so no copy from a shared record is needed. Any result other than 0 or 15 exits
        ' with -255.
        AddToHinLst = -255
        Dim RtnSts As Integer
        Dim stHin As New typHin
        Try
            PO_HinLstIdx = -1
            PO_ErrMsg = ""

            For i As Integer = 0 To PO_HinLst.Count - 1
                If PO_HinLst(i).HinCd = PI_ImpCd.Trim Then
                    PO_HinLstIdx = i
                    Exit For
                End If
            Next

            If PO_HinLstIdx = -1 Then
                stHin.Initialize()
                stHin.HinCd = PI_ImpCd.Trim
                ' The code is trimmed before the lookup, matching the trimmed key stored in
                ' stHin.HinCd.
                RtnSts = g_clsHin.GetOneHin(PI_ImpCd.Trim, stHin.HinMst, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
                If RtnSts <> 0 Then
                    If RtnSts = 15 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                                         , "インポートデータの商品コードが商品マスタに存在しません。")
                        AddToHinLst = 15
                    End If
                    Exit Function
                End If

                PO_HinLst.Add(stHin)
                PO_HinLstIdx = PO_HinLst.Count - 1
            End If

            AddToHinLst = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
             + st.GetMethod.Name
        End Try
        Return AddToHinLst
    End Function

    ''' <summary>
    ''' Single-item lookup keyed by the pair of trimmed product code and control number. The record
    ''' is taken from gusrFK02_Tanpin after a successful search, and the return codes match the
    ''' other lookups.
    ''' </summary>
    Public Function AddToTanpinLst(ByVal PI_ImpHinCd As String _
                                   , ByVal PI_ImpCd As String _
                                   , ByRef PO_TanpinLst As List(Of typTanpin) _
                                   , ByRef PO_TanpinLstIdx As Integer _
                                   , ByRef PO_ImpErrLst As List(Of typImpErr) _
                                   , ByVal PI_Row As Integer _
                                   , ByRef PO_ErrMsg As String) As Integer
        AddToTanpinLst = -255
        Dim RtnSts As Integer
        Dim stTanpin As New typTanpin
        Try
            PO_TanpinLstIdx = -1
            PO_ErrMsg = ""

            For i As Integer = 0 To PO_TanpinLst.Count - 1
                ' Both parts of the key must match, so one control number under two products
                ' produces two entries.
                If PO_TanpinLst(i).HinCd = PI_ImpHinCd.Trim AndAlso PO_TanpinLst(i).KanriNo = PI_ImpCd.Trim Then
                    PO_TanpinLstIdx = i
                    Exit For
                End If
            Next

            If PO_TanpinLstIdx = -1 Then
                stTanpin.Initialize()
                stTanpin.HinCd = PI_ImpHinCd.Trim
                stTanpin.KanriNo = PI_ImpCd.Trim
                RtnSts = FK02_Search_Tanpin(PI_ImpHinCd.Trim, PI_ImpCd.Trim, False)

                If RtnSts <> 0 Then
                    If RtnSts = 15 Then
                        ' The message includes gstrKIKAKU_TITLE as the column caption in place of
                        ' a fixed word.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                                         , "インポートデータの" & gstrKIKAKU_TITLE & "が単品マスタに存在しません。")
                        AddToTanpinLst = 15
                    End If
                    Exit Function
                End If

                stTanpin.TanpinMst = gusrFK02_Tanpin

                PO_TanpinLst.Add(stTanpin)
                PO_TanpinLstIdx = PO_TanpinLst.Count - 1
            End If

            AddToTanpinLst = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
             + st.GetMethod.Name
        End Try
    End Function
    ''' <summary>
    ''' 倉庫リストに追加
    ''' </summary>
    ''' <returns>-255:想定外のエラー
    ''' 0:倉庫マスタを読み込んで　倉庫リストに追加
    ''' 0以外:マスタ検索時のエラー</returns>
    ''' <remarks></remarks>
    Public Function AddToSoukoLst(ByVal PI_ImpCd As String _
                                , ByRef PO_SoukoLst As List(Of typSouko) _
                                , ByRef PO_SoukoLstIdx As Integer _
                                , ByRef PO_ImpErrLst As List(Of typImpErr) _
                                , ByVal PI_Row As Integer _
                                , ByRef PO_ErrMsg As String) As Integer
        ' Warehouse lookup. It compares trimmed values on both sides, stores the raw code, and
        ' takes the record from gusrFK02_Souko after a successful search.
        AddToSoukoLst = -255
        Dim RtnSts As Integer
        Dim stSouko As New typSouko
        Try
            PO_SoukoLstIdx = -1
            PO_ErrMsg = ""

            For i As Integer = 0 To PO_SoukoLst.Count - 1
                ' Two-sided trimming makes " W1" and "W1" resolve to the same cached entry.
                If PO_SoukoLst(i).SoukoCd.Trim = PI_ImpCd.Trim Then
                    PO_SoukoLstIdx = i
                    Exit For
                End If
            Next

            If PO_SoukoLstIdx = -1 Then
                ' Only 0 counts as found. 15 adds the line error, and any other result exits with
                ' -255.
                RtnSts = FK02_Search_Souko(PI_ImpCd.Trim, False, FK02Siyokbn.SiyoAll, True)
                If RtnSts <> 0 Then
                    If RtnSts = 15 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                                         , "インポートデータの倉庫コードが倉庫マスタに存在しません。")
                        AddToSoukoLst = 15
                    End If
                    Exit Function
                End If
                stSouko.SoukoCd = PI_ImpCd
                stSouko.SoukoMst = gusrFK02_Souko

                PO_SoukoLst.Add(stSouko)
                PO_SoukoLstIdx = PO_SoukoLst.Count - 1
            End If

            AddToSoukoLst = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
             + st.GetMethod.Name
        End Try
    End Function
    ''' <summary>
    ''' 摘要リストに追加
    ''' </summary>
    ''' <returns>-255:想定外のエラー
    ''' 0:摘要マスタを読み込んで　摘要リストに追加
    ''' 0以外:マスタ検索時のエラー</returns>
    ''' <remarks></remarks>
    Public Function AddToTekiyouLst(ByVal PI_ImpCd As String _
                                , ByRef PO_TekiyouLst As List(Of typTekiyou) _
                                , ByRef PO_TekiyouLstIdx As Integer _
                                , ByRef PO_ImpErrLst As List(Of typImpErr) _
                                , ByVal PI_Row As Integer _
                                , ByRef PO_ErrMsg As String) As Integer
        ' Note lookup with the usual cache pattern. The record is taken from gusrFK02_Tekiyou
        ' after a successful search, and the result is 0, 15 or -255.
        AddToTekiyouLst = -255
        Dim RtnSts As Integer
        Dim stTekiyou As New typTekiyou
        Try
            PO_TekiyouLstIdx = -1
            PO_ErrMsg = ""

            For i As Integer = 0 To PO_TekiyouLst.Count - 1
                If PO_TekiyouLst(i).TekiyouCd = PI_ImpCd.Trim Then
                    PO_TekiyouLstIdx = i
                    Exit For
                End If
            Next

            If PO_TekiyouLstIdx = -1 Then
                stTekiyou.Initialize()
                stTekiyou.TekiyouCd = PI_ImpCd.Trim

                ' The search uses the trimmed code. 15 adds the line error, and any other non-zero
                ' result exits with -255.
                RtnSts = FK02_Search_Tekiyou(PI_ImpCd.Trim, False)
                If RtnSts <> 0 Then
                    If RtnSts = 15 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                                                 , "インポートデータの摘要コードが摘要マスタに存在しません。")
                        AddToTekiyouLst = 15
                    End If
                    Exit Function
                End If

                stTekiyou.TekiyouCd = PI_ImpCd
                stTekiyou.TekiyouMst = gusrFK02_Tekiyou

                PO_TekiyouLst.Add(stTekiyou)
                PO_TekiyouLstIdx = PO_TekiyouLst.Count - 1
            End If

            AddToTekiyouLst = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
             + st.GetMethod.Name
        End Try
    End Function
    ''' <summary>
    ''' 口座リストに追加
    ''' </summary>
    ''' <returns>-255:想定外のエラー
    ''' 0:口座マスタを読み込んで　口座リストに追加
    ''' 0以外:マスタ検索時のエラー</returns>
    ''' <remarks></remarks>
    Public Function AddToKozaLst(ByVal PI_ImpCd As String _
                                , ByRef PO_KozaLst As List(Of typKoza) _
                                , ByRef PO_KozaLstIdx As Integer _
                                , ByRef PO_ImpErrLst As List(Of typImpErr) _
                                , ByVal PI_Row As Integer _
                                , ByRef PO_ErrMsg As String) As Integer
        ' Account lookup with the usual cache pattern. The record is taken from gusrFK02_Koza
        ' after a successful search, and the result is 0, 15 or -255.
        AddToKozaLst = -255
        Dim RtnSts As Integer
        Dim stKoza As New typKoza
        Try
            PO_KozaLstIdx = -1
            PO_ErrMsg = ""

            For i As Integer = 0 To PO_KozaLst.Count - 1
                If PO_KozaLst(i).KozaCd = PI_ImpCd.Trim Then
                    PO_KozaLstIdx = i
                    Exit For
                End If
            Next

            If PO_KozaLstIdx = -1 Then
                stKoza.Initialize()
                stKoza.KozaCd = PI_ImpCd.Trim
                ' The search uses the trimmed code with FK02Siyokbn.SiyoAll.
                RtnSts = FK02_Search_Koza(PI_ImpCd.Trim, False, FK02Siyokbn.SiyoAll)
                If RtnSts <> 0 Then
                    If RtnSts = 15 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                                         , "インポートデータの口座コードが口座マスタに存在しません。")
                        AddToKozaLst = 15
                    End If
                    Exit Function
                End If
                stKoza.KozaCd = PI_ImpCd
                stKoza.KozaMst = gusrFK02_Koza

                PO_KozaLst.Add(stKoza)
                PO_KozaLstIdx = PO_KozaLst.Count - 1
            End If

            AddToKozaLst = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
             + st.GetMethod.Name
        End Try
    End Function
    ''' <summary>
    ''' 商品種別リストに追加
    ''' </summary>
    ''' <returns>-255:想定外のエラー
    ''' 0:品種マスタを読み込んで　商品種別リストに追加
    ''' 0以外:マスタ検索時のエラー</returns>
    ''' <remarks></remarks>
    Public Function AddToHinSyuLst(ByVal PI_ImpCd As String _
                                  , ByRef PO_HinSyuLst As List(Of typHinSyu) _
                                  , ByRef PO_HinSyuLstIdx As Integer _
                                  , ByRef PO_ImpErrLst As List(Of typImpErr) _
                                  , ByVal PI_Row As Integer _
                                  , ByRef PO_ErrMsg As String) As Integer
        ' Item-category lookup. GetOneHinSyu fills stHinSyu.HinSyuMst through its ByRef argument,
        ' so a result of 0 only needs the entry to be appended.
        AddToHinSyuLst = -255
        Dim RtnSts As Integer
        Dim stHinSyu As New typHinSyu
        Try
            PO_HinSyuLstIdx = -1
            PO_ErrMsg = ""

            For i As Integer = 0 To PO_HinSyuLst.Count - 1
                If PO_HinSyuLst(i).HinSyuCd = PI_ImpCd.Trim Then
                    PO_HinSyuLstIdx = i
                    Exit For
                End If
            Next

            If PO_HinSyuLstIdx = -1 Then
                stHinSyu.Initialize()
                stHinSyu.HinSyuCd = PI_ImpCd.Trim
                ' A -255 from the accessor exits with -255. 15 adds the line error and returns 15.
                RtnSts = g_clsHinSyu.GetOneHinSyu(PI_ImpCd.Trim, stHinSyu.HinSyuMst, PO_ErrMsg)
                If RtnSts <> -255 Then
                    Select Case RtnSts
                        ' Nothing needs copying on success, because the record already arrived
                        ' through the ByRef argument.
                        Case 0

                        Case 15
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                                     , "インポートデータの商品種別コードが商品種別マスタに存在しません。")
                            AddToHinSyuLst = 15
                            Exit Function
                    End Select
                Else
                    Exit Function
                End If


                PO_HinSyuLst.Add(stHinSyu)
                PO_HinSyuLstIdx = PO_HinSyuLst.Count - 1
            End If

            AddToHinSyuLst = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
             + st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 消費税区分リストに追加
    ''' </summary>
    ''' <returns>-255:想定外のエラー
    ''' 0:消費税区分マスタを読み込んで　消費税区分リストに追加
    ''' 0以外:マスタ検索時のエラー</returns>
    ''' <remarks></remarks>
    Public Function AddToKazeiLst(ByVal PI_ImpCd As String _
                                , ByRef PO_KazeiLst As List(Of typKazei) _
                                , ByRef PO_KazeiLstIdx As Integer _
                                , ByRef PO_ImpErrLst As List(Of typImpErr) _
                                , ByVal PI_Row As Integer _
                                , ByRef PO_ErrMsg As String) As Integer
        ' Tax-category lookup. GetOneMst fills stKazei.KazeiMst through its ByRef argument, and
        ' the return handling matches AddToHinSyuLst. Callers choose the cache, so the same
        ' function serves g_KazeiLst and g_HosyoKazeiLst.
        AddToKazeiLst = -255
        Dim RtnSts As Integer
        Dim stKazei As New typKazei
        Try
            PO_KazeiLstIdx = -1
            PO_ErrMsg = ""

            For i As Integer = 0 To PO_KazeiLst.Count - 1
                If PO_KazeiLst(i).KazeiCd = PI_ImpCd.Trim Then
                    PO_KazeiLstIdx = i
                    Exit For
                End If
            Next

            If PO_KazeiLstIdx = -1 Then
                stKazei.Initialize()
                stKazei.KazeiCd = PI_ImpCd.Trim
                ' The code is trimmed. The True and False arguments are passed unchanged.
                RtnSts = g_clsKazei.GetOneMst(PI_ImpCd.Trim, stKazei.KazeiMst, True, PO_ErrMsg, False)
                If RtnSts <> -255 Then
                    Select Case RtnSts
                        Case 0

                        Case 15
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                                     , "インポートデータの課税区分コードが課税区分マスタに存在しません。")
                            AddToKazeiLst = 15
                            Exit Function
                    End Select
                Else
                    Exit Function
                End If


                PO_KazeiLst.Add(stKazei)
                PO_KazeiLstIdx = PO_KazeiLst.Count - 1
            End If

            AddToKazeiLst = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
             + st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' CR+LF placed between the type name and the method name in the text built by the catch
    ''' blocks.
    ''' </summary>
    Public Const C_CHR_LINE_SEPARATER_vbcrlf As String = vbCrLf
    Public Const C_CHR_LINE_SEPARATER_vblf As String = vbLf

    ''' <summary>
    ''' A double quote, Chr(34). KaigyoChk and DeleteKakomi test both ends of a field against it.
    ''' </summary>
    Public Const C_CHR_KAKOMI_MOJI As String = Chr(34)

    ''' <summary>
    ''' 請求締日のセット
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetSeiqSimeYmd(ByVal PI_TokskMst As CLS_M32_Toksk.gtypToksk)

        ' Resets g_SimeYmdChkArgs and loads it from one customer record, so it always reflects the
        ' last customer passed in. Closing slot 1 comes from SIME_YMD1, and slots 2 and 3 are set
        ' blank. KET slot 0 comes from the CHUKET fields and slot 1 from the HONKET fields. KAISYU
        ' slot 0 comes from the *_TUDO fields. All text fields are trimmed.
        With g_SimeYmdChkArgs
            .Initialize()
            ' PadLeft only adds zeros, so 5 becomes "05" and 25 stays "25". A value with two or
            ' more digits passes through unchanged.
            .SIME_YMD(1) = CStr(PI_TokskMst.SIME_YMD1).PadLeft(2, "0"c)
            .KAISYU_CD(1) = Trim(PI_TokskMst.KAISYU_CD1)
            .KAISYU_NM(1) = Trim(PI_TokskMst.KAISYU_NM1)
            .SIME_YMD(2) = ""
            .KAISYU_CD(2) = ""
            .KAISYU_NM(2) = ""
            .SIME_YMD(3) = ""
            .KAISYU_CD(3) = ""
            .KAISYU_NM(3) = ""
            ' KET index 0 is filled from the CHUKET fields and index 1 from the HONKET fields.
            .KET_MD(0) = Trim(PI_TokskMst.CHUKET_MD)
            .KET_KAISYU_CD(0) = Trim(PI_TokskMst.CHUKET_KAISYU_CD)
            .KET_KAISYU_NM(0) = Trim(PI_TokskMst.CHUKET_KAISYU_NM)
            .KET_MD(1) = Trim(PI_TokskMst.HONKET_MD)
            .KET_KAISYU_CD(1) = Trim(PI_TokskMst.HONKET_KAISYU_CD)
            .KET_KAISYU_NM(1) = Trim(PI_TokskMst.HONKET_KAISYU_NM)
            ' KAISYU index 0 comes from the *_TUDO fields, separately from the slot-1 values set
            ' above.
            .KAISYU_CD(0) = Trim(PI_TokskMst.KAISYU_CD_TUDO)
            .KAISYU_NM(0) = Trim(PI_TokskMst.KAISYU_NM_TUDO)
        End With
    End Sub

    ''' <summary>
    ''' 改行コードがダブルクォーテーションで囲われてるチェック
    ''' </summary>
    ''' <param name="PO_sLineArray">CsvのLineを列のarrayにしたもの</param>
    ''' <param name="PI_Separator">項目Separator</param>
    ''' <param name="PI_StartRow">開始行</param>
    ''' <param name="PO_ErrMsg">Err文字列</param>
    ''' <returns>成功：０（0/エラー:-255</returns>
    ''' <remarks></remarks>
    Public Function KaigyoChk(ByRef PO_sLineArray() As String, ByVal PI_Separator As Char, ByVal PI_StartRow As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Detects a quoted field that the plain split cut apart. Each line from PI_StartRow is
        ' split on the separator. A field that starts with a double quote but does not end with
        ' one, or that is a lone double quote, means the quoted text held a separator. For
        ' example, a,"b,c",d splits into a, "b, c" and d, and "b fails. The first such field
        ' returns -255 with PO_ErrMsg empty, unlike an exception, which fills PO_ErrMsg.
        KaigyoChk = -255

        Try
            PO_ErrMsg = ""
            Dim strField() As String
            ' Rows before PI_StartRow are not examined.
            For i As Integer = PI_StartRow To PO_sLineArray.Length - 1
                strField = Nothing
                strField = Split(PO_sLineArray(i), PI_Separator)

                For j As Integer = 0 To strField.Length - 1
                    ' A lone quote both starts and ends with a quote, so the first test alone
                    ' would let it pass. The equality test catches it.
                    If (strField(j).StartsWith(C_CHR_KAKOMI_MOJI) And _
                       Not strField(j).EndsWith(C_CHR_KAKOMI_MOJI)) OrElse _
                       (strField(j) = C_CHR_KAKOMI_MOJI) Then

                        ' The function stops at the first cut field and does not report its
                        ' position, and PO_ErrMsg stays empty.
                        Exit Function
                    End If
                Next

            Next

            ' Reached only when every field of every examined line passed, including when no lines
            ' remain after PI_StartRow.
            KaigyoChk = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
                + st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' シングルクォーテーションの使用有無のチェック
    ''' </summary>
    ''' <param name="PO_sLineArray">CsvのLineを列のarrayにしたもの</param>
    ''' <param name="PI_Separator">項目Separator</param>
    ''' <param name="PI_StartRow">項目行</param>
    ''' <param name="PO_ErrMsg">Err文字列</param>
    ''' <returns>成功：０（0/エラー:-255</returns>
    ''' <remarks></remarks>
    Public Function KoumokuChk(ByRef PO_sLineArray() As String, ByVal PI_Separator As Char, ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_StartRow As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Checks every data row for field count and apostrophes, collecting all problems before
        ' deciding. Each short row, and each field that holds an apostrophe, adds a line error.
        ' The function returns -255 at the end if any were found and 0 otherwise. Extra fields
        ' beyond the layout are not an error.
        KoumokuChk = -255
        Dim chkflg As Boolean = False
        Dim strField As String() = Nothing

        Dim Len As Integer = 0
        Try
            PO_ErrMsg = ""

            ' Len is the configured column count minus one for the current type. With 10
            ' configured columns Len is 9. A layout GetKoumoku left empty gives -1, so no row is
            ' ever short.
            Select Case m_taisyo
                Case enmTaisyo.Mit
                    Len = m_Koumoku.Koumoku_Mit.Count - 1
                Case enmTaisyo.Jyu
                    Len = m_Koumoku.Koumoku_Jyu.Count - 1
                Case enmTaisyo.Uri
                    Len = m_Koumoku.Koumoku_Uri.Count - 1
                Case enmTaisyo.Htu
                    Len = m_Koumoku.Koumoku_Htu.Count - 1
                Case enmTaisyo.Sir
                    Len = m_Koumoku.Koumoku_Sir.Count - 1
                Case enmTaisyo.Nyk
                    Len = m_Koumoku.Koumoku_Nyk.Count - 1
                Case enmTaisyo.Sha
                    Len = m_Koumoku.Koumoku_Sha.Count - 1
                Case Else
                    PO_ErrMsg = "処理対象が不正です。"
                    Exit Function
            End Select

            For i As Integer = PI_StartRow To PO_sLineArray.Length - 1
                strField = Nothing
                strField = Split(PO_sLineArray(i), PI_Separator)

                ' A row that splits into 9 fields has a last index of 8, which is less than 9, so
                ' it is short by one. The check still goes on to scan its fields.
                If strField.Length - 1 < Len Then
                    AddToImpErrLst(PO_ImpErrLst, i + 1 _
                                         , "項目数が不足しているため、インポートできません。")
                    chkflg = True
                End If

                For j As Integer = 0 To strField.Length - 1

                    ' Every field is scanned, including any beyond the layout. The column number
                    ' in the message is 1-based (j + 1), and CheckSingle returns non-zero when an
                    ' apostrophe is present.
                    If CheckSingle(strField(j), PO_ErrMsg) <> 0 Then
                        AddToImpErrLst(PO_ImpErrLst, i + 1 _
                                     , j + 1 & "列目の項目にシングルクォーテーション[']が使用されているため、インポートできません。")
                        chkflg = True
                    End If
                Next
            Next
            ' Problem rows do not stop the scan, so one pass fills the error list for the whole
            ' file.
            If chkflg = True Then
                Exit Function
            End If

            KoumokuChk = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
                + st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 項目の仮に始まりと最後がダブルクォーテーションで囲われていたらダブルクォーテーション削除
    ''' </summary>
    ''' <param name="PO_sFieldArray">CsvのFieldを列のarrayにしたもの</param>
    ''' <param name="PO_ImpErrLst">エラーの場合その項目を追加する</param>
    ''' <param name="PI_Row">項目行</param>
    ''' <param name="PO_ErrMsg">エラーが発生したらその内容が入ります</param>
    ''' <returns>成功：０（0/エラー:-255</returns>
    ''' <remarks></remarks>
    Public Function DeleteKakomi(ByRef PO_sFieldArray() As String, ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Trims each configured field of one already split line and removes one enclosing pair of
        ' double quotes, writing the result back into the array. Only indexes 0 to len are
        ' touched, so the array must hold at least the layout's field count, which KoumokuChk
        ' checks. Doubled quotes inside are not collapsed, so "a""b" becomes a""b.
        DeleteKakomi = -255
        Dim len As Integer = 0

        Try
            PO_ErrMsg = ""

            Select Case m_taisyo
                Case enmTaisyo.Mit
                    len = m_Koumoku.Koumoku_Mit.Count - 1
                Case enmTaisyo.Jyu
                    len = m_Koumoku.Koumoku_Jyu.Count - 1
                Case enmTaisyo.Uri
                    len = m_Koumoku.Koumoku_Uri.Count - 1
                Case enmTaisyo.Htu
                    len = m_Koumoku.Koumoku_Htu.Count - 1
                Case enmTaisyo.Sir
                    len = m_Koumoku.Koumoku_Sir.Count - 1
                Case enmTaisyo.Nyk
                    len = m_Koumoku.Koumoku_Nyk.Count - 1
                Case enmTaisyo.Sha
                    len = m_Koumoku.Koumoku_Sha.Count - 1
                Case Else
                    PO_ErrMsg = "処理対象が不正です。"
                    Exit Function
            End Select

            ' len comes from the layout for m_taisyo, so fields beyond it keep their spaces and
            ' quotes.
            For i As Integer = 0 To len
                PO_sFieldArray(i) = PO_sFieldArray(i).Trim
                ' The field is trimmed before the quote test, so a field with spaces around its
                ' quotes is still treated as quoted.
                If PO_sFieldArray(i).StartsWith(C_CHR_KAKOMI_MOJI) AndAlso PO_sFieldArray(i).EndsWith(C_CHR_KAKOMI_MOJI) Then
                    Dim strLen As Integer = PO_sFieldArray(i).Length
                    ' Length 2 is an empty pair of quotes. Length 1 is a single quote that both
                    ' starts and ends the field, and Substring(1, -1) would throw for it, so both
                    ' become empty.
                    If strLen <= 2 Then
                        PO_sFieldArray(i) = ""
                    Else
                        ' The inner text is trimmed again, so spaces inside the quotes are also
                        ' removed and "abc " becomes abc.
                        PO_sFieldArray(i) = PO_sFieldArray(i).Substring(1, strLen - 2).Trim()
                    End If

                Else
                    ' A quote on one end only records an error for line PI_Row + 1 and skips the
                    ' remaining fields. The function still returns 0, so callers must check the
                    ' error list to see this case.
                    If PO_sFieldArray(i).StartsWith(C_CHR_KAKOMI_MOJI) OrElse PO_sFieldArray(i).EndsWith(C_CHR_KAKOMI_MOJI) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                                            , "項目の一部で「""」が前後どちらか一方にしかついていないため、インポートできません。")
                        Exit For

                    End If

                End If
            Next

            ' A 0 result means no exception was thrown. It does not mean every field was valid.
            DeleteKakomi = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
                + st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' コードに半角英数と$%+-.\使用されているかチェック
    ''' </summary>
    ''' <param name="PI_chkCode">チェックコード</param>
    ''' <param name="PO_ErrMsg">エラーが発生したらその内容が入ります</param>
    ''' <returns>成功：０（0/エラー:-255</returns>
    ''' <remarks></remarks>
    Public Function CheckCode(ByVal PI_chkCode As String, ByRef PO_ImpErrLst As List(Of typImpErr) _
                            , ByVal PI_Row As Integer, ByVal PI_ColNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Accepts one or more characters from these sets: ASCII letters and digits; the range $-%,
        ' which is $ and %; the range +-., which is +, comma, - and .; and backslash. An empty
        ' code fails the + quantifier and is reported. A failure adds a line error that begins
        ' with PI_ColNm and returns -255 with PO_ErrMsg left empty.
        CheckCode = -255
        Try
            PO_ErrMsg = ""
            ' In .NET, $ also matches just before a final newline, so a value ending in "\n" is
            ' accepted. Values that come from split lines do not normally carry one.
            If Regex.IsMatch(PI_chkCode, "^[a-zA-Z0-9$-%+-.\\]+$") = False Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                             , PI_ColNm & "コードが「半角英数字」「$%+,.-\」以外が使用されているため、インポートできません。")
                Exit Function
            End If

            CheckCode = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
             + st.GetMethod.Name
        End Try
    End Function
    ''' <summary>
    ''' 受注NoコードにOKな記号使用しているかチェック
    ''' </summary>
    ''' <param name="PI_chkDenNo">チェックコード</param>
    ''' <param name="PO_ErrMsg">エラーが発生したらその内容が入ります</param>
    ''' <returns>成功：０（0/エラー:-255</returns>
    ''' <remarks></remarks>
    Public Function CheckJyuHtuNo(ByVal PI_chkDenNo As String, ByRef PO_ImpErrLst As List(Of typImpErr) _
                            , ByVal PI_Row As Integer, ByVal PI_ColNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Requires one or more ASCII letters or digits. "A123" passes, while "A-1" and an empty
        ' value fail. A failure adds a line error and returns -255.
        CheckJyuHtuNo = -255
        Try
            PO_ErrMsg = ""
            ' No symbols are allowed here, unlike CheckCode.
            If Regex.IsMatch(PI_chkDenNo, "^[a-zA-Z0-9]+$") = False Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                             , PI_ColNm & "が「半角英数字」以外が使用されているため、インポートできません。")
                Exit Function
            End If

            CheckJyuHtuNo = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
             + st.GetMethod.Name
        End Try

    End Function
    ''' <summary>
    ''' 売上No、仕入NoにOKな記号使用しているかチェック
    ''' </summary>
    ''' <param name="PI_chkDenNo">チェックコード</param>
    ''' <param name="PO_ErrMsg">エラーが発生したらその内容が入ります</param>
    ''' <returns>成功：０（0/エラー:-255</returns>
    ''' <remarks></remarks>
    Public Function CheckDenNo(ByVal PI_chkDenNo As String, ByRef PO_ImpErrLst As List(Of typImpErr) _
                            , ByVal PI_Row As Integer, ByVal PI_ColNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Requires one or more ASCII digits. "00120" passes, while "12.0", "-5" and an empty value
        ' fail. Leading zeros are kept because only the text is tested.
        CheckDenNo = -255
        Try
            PO_ErrMsg = ""
            ' A digits-only pattern also rejects full-width digits, since \d is not used.
            If Regex.IsMatch(PI_chkDenNo, "^[0-9]+$") = False Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                             , PI_ColNm & "が「半角数字」以外が使用されているため、インポートできません。")
                Exit Function
            End If

            CheckDenNo = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
             + st.GetMethod.Name
        End Try
    End Function
    ''' <summary>
    ''' タイムのチェック
    ''' </summary>
    ''' <param name="PI_chkTime">時間</param>
    ''' <param name="PO_ErrMsg">エラーが発生したらその内容が入ります</param>
    ''' <returns>成功：０（0/エラー:-255</returns>
    ''' <remarks></remarks>
    Public Function CheckTime(ByVal PI_chkTime As String, ByRef PO_ImpErrLst As List(Of typImpErr) _
                         , ByVal PI_Row As Integer, ByVal PI_ColNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Validates a four-digit time after trimming, reporting only the first failure. The length
        ' must be exactly 4 and all characters digits, and then the first pair and the last pair
        ' are checked against the limits below. "0930" passes, "930" fails the length check,
        ' "09:3" fails the digit check, and "0975" fails the second-pair check because 75 > 59.
        CheckTime = -255
        Try
            PO_ErrMsg = ""
            PI_chkTime = Trim(PI_chkTime)
            ' Len counts characters, so a single full-width digit counts as one character and
            ' fails at the next step instead.
            If Len(PI_chkTime) <> 4 Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                               , PI_ColNm & "の時と分が4桁の数字で指定されていないため、インポートできません。")
                Exit Function
            End If

            ' The digit test comes before the CInt calls, so those conversions always receive two
            ' ASCII digits.
            If Regex.IsMatch(PI_chkTime, "^[0-9]+$") = False Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                             , PI_ColNm & "が「半角数字」以外が使用されているため、インポートできません。")
                Exit Function

            Else
                ' Substring(0, 2) is the first pair of digits. The value can only be 0 to 99 here,
                ' so the upper limit is the test that matters.
                If CInt(PI_chkTime.Substring(0, 2)) < 0 OrElse CInt(PI_chkTime.Substring(0, 2)) > 59 Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                                   , PI_ColNm & "の時刻部分が0～59の範囲外のため、インポートできません。")
                    Exit Function
                End If
                ' Substring(2, 2) is the last pair of digits, checked the same way.
                If CInt(PI_chkTime.Substring(2, 2)) < 0 OrElse CInt(PI_chkTime.Substring(2, 2)) > 59 Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                                   , PI_ColNm & "の分部分が0～59の範囲外のため、インポートできません。")
                    Exit Function
                End If
            End If

            CheckTime = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
             + st.GetMethod.Name
        End Try
    End Function
    ''' <summary>
    ''' 管理ナンバー用
    ''' </summary>
    ''' <param name="PI_chkCode">管理ナンバー</param>
    ''' <param name="PO_ErrMsg">エラーが発生したらその内容が入ります</param>
    ''' <returns>成功：０（0/エラー:-255</returns>
    ''' <remarks></remarks>
    Private Function CheckTegNo(ByVal PI_chkCode As String, ByRef PO_ImpErrLst As List(Of typImpErr) _
                            , ByVal PI_Row As Integer, ByVal PI_ColNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Accepts one or more characters from these sets: ASCII letters and digits; half-width
        ' katakana U+FF61 to U+FF9F; the ASCII symbol ranges !-/, :-@, [-` and {-~; and the yen
        ' sign. Together these cover every printable ASCII character except space, plus half-width
        ' kana. An empty value fails.
        CheckTegNo = -255
        Try
            PO_ErrMsg = ""
            ' The symbol ranges together with letters and digits cover 0x21 to 0x7E without gaps.
            If Regex.IsMatch(PI_chkCode, "^[a-zA-Z0-9\uFF61-\uFF9F!-/:-@¥[-`{-~]+$") = False Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                             , PI_ColNm & "コードが「半角英数字、半角記号、半角カタカナ」以外が使用されているため、インポートできません。")
                Exit Function
            End If

            CheckTegNo = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
             + st.GetMethod.Name
        End Try
    End Function


    ''' <summary>
    ''' シングルクォーテーションの使用有無のチェック
    ''' </summary>
    ''' <param name="PI_chkstr">チェック文字列</param>
    ''' <param name="PO_ErrMsg">エラーが発生したらその内容が入ります</param>
    ''' <returns>成功：０（0/エラー:-255</returns>
    ''' <remarks></remarks>
    Private Function CheckSingle(ByVal PI_chkstr As String, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 when the text has no apostrophe and -255 when it has one, so here -255 means
        ' "found" as well as "failed". A Nothing argument throws inside the Try and also gives
        ' -255, with PO_ErrMsg filled.
        CheckSingle = -255
        Try
            PO_ErrMsg = ""
            ' The empty Then branch leaves the -255 set above, which signals that an apostrophe is
            ' present.
            If PI_chkstr.IndexOf("'") >= 0 Then

            Else
                CheckSingle = 0
            End If

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
             + st.GetMethod.Name
        End Try
    End Function


    ''' <summary>
    ''' 金額の小数点が誠に正しいかチェック
    ''' </summary>
    ''' <param name="PI_chkVal">チェック値</param>
    ''' <param name="PI_KoumokuId">項目ID</param>
    ''' <param name="PO_ImpErrLst">エラーがある項目</param>
    ''' <param name="PO_ErrMsg">エラーが発生したらその内容が入ります</param>
    ''' <returns>成功：０（0/エラー:-50/-255</returns>
    ''' <remarks></remarks>
    Public Function CheckDecimalPointValue(ByVal PI_chkVal As String, ByVal PI_KoumokuId As String, _
                                        ByRef PO_ImpErrLst As List(Of typImpErr), _
                                        ByVal PI_Row As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Counts the digits after the first "." and compares the count with the limit for the
        ' column ID. TANKA, TANKA_HIWARI and GENTANKA use gKetaTANKA_SYOSU_DISP, SUR uses
        ' gKetaSUR_SYOSU_DISP, and KIN and GENKA allow none. IDs not listed pass with 0.
        CheckDecimalPointValue = -255
        Dim idx As Integer = 0
        Dim sTmp As New StringBuilder
        Dim iDecimalLen As Decimal
        iDecimalLen = 0


        Try
            ' Only the text is inspected, not the numeric value. "1.50" counts two decimals even
            ' though it equals 1.5.
            idx = PI_chkVal.IndexOf(".")
            If idx = -1 Then
                iDecimalLen = 0
            ElseIf idx > -1 Then
                ' Everything after the dot is counted. "123.456" gives 3, and "1." gives 0, so
                ' "1." passes even where an integer is required.
                iDecimalLen = PI_chkVal.Substring(idx + 1).Length

            End If

            ' With gKetaTANKA_SYOSU_DISP = 2, a TANKA of "12.345" (3 decimals) fails with -50,
            ' while "12.34" passes.
            Select Case PI_KoumokuId
                Case "TANKA"
                    If iDecimalLen > gKetaTANKA_SYOSU_DISP Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                               , "単価が小数点以下" & gKetaTANKA_SYOSU_DISP & "桁を超えているため、インポートできません。")
                        ' -50 marks a rule violation already logged in PO_ImpErrLst, so callers
                        ' can tell it apart from -255, which means an exception.
                        CheckDecimalPointValue = -50

                        Exit Function
                    End If
                Case "TANKA_HIWARI"
                    If iDecimalLen > gKetaTANKA_SYOSU_DISP Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                               , "切替日単価が小数点以下" & gKetaTANKA_SYOSU_DISP & "桁を超えているため、インポートできません。")
                        CheckDecimalPointValue = -50

                        Exit Function
                    End If

                Case "GENTANKA"
                    If iDecimalLen > gKetaTANKA_SYOSU_DISP Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                               , "原単価が小数点以下" & gKetaTANKA_SYOSU_DISP & "桁を超えているため、インポートできません。")
                        CheckDecimalPointValue = -50

                        Exit Function
                    End If

                Case "SUR"
                    If iDecimalLen > gKetaSUR_SYOSU_DISP Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                               , "数量が小数点以下" & gKetaSUR_SYOSU_DISP & "桁を超えているため、インポートできません。")
                        CheckDecimalPointValue = -50

                        Exit Function
                    End If
                ' KIN and GENKA accept no decimals, regardless of the display-digit settings.
                Case "KIN"
                    If iDecimalLen <> 0 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                               , "金額が整数ではない数値が使用されているため、インポートできません。")
                        CheckDecimalPointValue = -50
                        Exit Function

                    End If
                Case "GENKA"
                    If iDecimalLen <> 0 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1 _
                               , "原価が整数ではない数値が使用されているため、インポートできません。")
                        CheckDecimalPointValue = -50
                        Exit Function

                    End If
            End Select

            ' An ID not handled above, or an empty value, reaches this line and passes.
            CheckDecimalPointValue = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
             + st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' データテーブルの文字列をセット
    ''' </summary>
    ''' <param name="PO_dt">コラムをつくるデータテーブル</param>
    ''' <param name="PI_colNm"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns> 成功：０/エラー:-255</returns>
    ''' <remarks></remarks>
    Public Function DataColumn_Str(ByRef PO_dt As DataTable, ByVal PI_colNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Adds one String column. The default "" means rows created with NewRow start with an
        ' empty string instead of DBNull, so readers can convert the value without a null check.
        DataColumn_Str = -255

        Try
            PO_ErrMsg = ""

            ' A duplicate column name makes Columns.Add throw. The Catch turns that into -255 with
            ' the message filled.
            PO_dt.Columns.Add(New DataColumn(PI_colNm, GetType(String)) With {.DefaultValue = ""})

            DataColumn_Str = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
                + st.GetMethod.Name
        End Try
    End Function
    ''' <summary>
    ''' データテーブルの数値(Dec)をセット
    ''' </summary>
    ''' <param name="PO_dt">コラムをつくるデータテーブル</param>
    ''' <param name="PI_colNm"></param>
    ''' <param name="PO_ErrMsg">エラーが発生したらその内容が入ります</param>
    ''' <returns>成功：０（0/エラー:-255</returns>
    ''' <remarks></remarks>
    Public Function DataColumn_Dec(ByRef PO_dt As DataTable, ByVal PI_colNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Adds one Decimal column whose default is 0 for new rows. Failures such as a duplicate
        ' name return -255.
        DataColumn_Dec = -255

        Try
            PO_ErrMsg = ""

            ' The Integer 0 given as the default is stored by the column as its own type.
            PO_dt.Columns.Add(New DataColumn(PI_colNm, GetType(Decimal)) With {.DefaultValue = 0})

            DataColumn_Dec = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
                + st.GetMethod.Name
        End Try
    End Function
    ''' <summary>
    ''' データテーブルの数値(Int)をセット
    ''' </summary>
    ''' <param name="PO_dt">コラムをつくるデータテーブル</param>
    ''' <param name="PI_colNm"></param>
    ''' <param name="PO_ErrMsg">エラーが発生したらその内容が入ります</param>
    ''' <returns> 成功：０（0/エラー:-255</returns>
    ''' <remarks></remarks>
    Public Function DataColumn_Int(ByRef PO_dt As DataTable, ByVal PI_colNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Adds one Integer column with default 0. It is used for colType int.
        DataColumn_Int = -255
        Try
            PO_ErrMsg = ""

            ' A duplicate name throws and is reported as -255.
            PO_dt.Columns.Add(New DataColumn(PI_colNm, GetType(Integer)) With {.DefaultValue = 0})

            DataColumn_Int = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
                + st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' データテーブルに情報用数値をセット
    ''' </summary>
    ''' <param name="PO_dt">コラムをつくるデータテーブル</param>
    ''' <param name="PI_colNm"></param>
    ''' <param name="PO_ErrMsg">エラーが発生したらその内容が入ります</param>
    ''' <returns>成功：０（0/エラー:-255</returns>
    ''' <remarks></remarks>
    Public Function DataColumn_IntIndex(ByRef PO_dt As DataTable, ByVal PI_colNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Adds an Integer column whose default is -1. This is the same -1 the AddTo*Lst functions
        ' output when nothing was found, so an unset index column reads as "no list entry".
        DataColumn_IntIndex = -255
        Try
            PO_ErrMsg = ""

            ' -1 and not 0, because 0 is a valid position in the caches.
            PO_dt.Columns.Add(New DataColumn(PI_colNm, GetType(Integer)) With {.DefaultValue = -1})

            DataColumn_IntIndex = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
                + st.GetMethod.Name
        End Try
    End Function
    ''' <summary>
    ''' データカラムのセット
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetData_DataTable(ByRef PI_KoumokuList As List(Of KoumokuLabel), ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer
        ' Builds the import DataTable schema: one column per label, in list order, named by
        ' labelTag and typed by colType. After those come fixed columns for the source line index,
        ' one -1-defaulted index for each lookup cache, and the IMP_KEY string. The first failure,
        ' such as a label whose tag repeats a name already added, stops with -255 and leaves the
        ' columns added so far in place.
        SetData_DataTable = -255
        Dim RtnSts As Integer
        Try

            PO_ErrMsg = ""

            For i As Integer = 0 To PI_KoumokuList.Count - 1
                ' Only dec, int and intIndex get numeric columns.
                If PI_KoumokuList(i).colType = enmColType.dec Then
                    RtnSts = DataColumn_Dec(PO_dt, PI_KoumokuList(i).labelTag, PO_ErrMsg)
                    If RtnSts <> 0 Then
                        Exit Function
                    End If

                ElseIf PI_KoumokuList(i).colType = enmColType.int Then
                    RtnSts = DataColumn_Int(PO_dt, PI_KoumokuList(i).labelTag, PO_ErrMsg)
                    If RtnSts <> 0 Then
                        Exit Function
                    End If
                ElseIf PI_KoumokuList(i).colType = enmColType.intIndex Then
                    RtnSts = DataColumn_IntIndex(PO_dt, PI_KoumokuList(i).labelTag, PO_ErrMsg)
                    If RtnSts <> 0 Then
                        Exit Function
                    End If
                Else

                    ' str and any unrecognized colType fall into this string branch.
                    RtnSts = DataColumn_Str(PO_dt, PI_KoumokuList(i).labelTag, PO_ErrMsg)
                    If RtnSts <> 0 Then
                        Exit Function
                    End If
                End If
            Next

            '-----------------------------------------------------------------------------------
            ' 情報(画面での数値)をもったコラムを追加 
            '-----------------------------------------------------------------------------------
            'インポートしようとしているファイルの行番号
            RtnSts = DataColumn_IntIndex(PO_dt, "RowIdxInTxtFile", PO_ErrMsg)
            If RtnSts <> 0 Then
                Exit Function
            End If

            'Lstのindex
            '得意先Lst
            RtnSts = DataColumn_IntIndex(PO_dt, "TokskLstIdx", PO_ErrMsg)
            If RtnSts <> 0 Then
                Exit Function
            End If
            '現場Lst
            RtnSts = DataColumn_IntIndex(PO_dt, "GenbaLstIdx", PO_ErrMsg)
            If RtnSts <> 0 Then
                Exit Function
            End If
            '仕入先Lst
            RtnSts = DataColumn_IntIndex(PO_dt, "SirskLstIdx", PO_ErrMsg)
            If RtnSts <> 0 Then
                Exit Function
            End If
            '商品Lst
            RtnSts = DataColumn_IntIndex(PO_dt, "HinLstIdx", PO_ErrMsg)
            If RtnSts <> 0 Then
                Exit Function
            End If
            '単品Lst
            RtnSts = DataColumn_IntIndex(PO_dt, "TanpinLstIdx", PO_ErrMsg)
            If RtnSts <> 0 Then
                Exit Function
            End If
            '担当Lst
            RtnSts = DataColumn_IntIndex(PO_dt, "TanLstIdx", PO_ErrMsg)
            If RtnSts <> 0 Then
                Exit Function
            End If
            '事業所Lst
            RtnSts = DataColumn_IntIndex(PO_dt, "JigyouLstIdx", PO_ErrMsg)
            If RtnSts <> 0 Then
                Exit Function
            End If
            '納入先Lst
            RtnSts = DataColumn_IntIndex(PO_dt, "NounyuLstIdx", PO_ErrMsg)
            If RtnSts <> 0 Then
                Exit Function
            End If
            '運搬担当Lst
            RtnSts = DataColumn_IntIndex(PO_dt, "UnsoTanLstIdx", PO_ErrMsg)
            If RtnSts <> 0 Then
                Exit Function
            End If
            '直送先Lst
            RtnSts = DataColumn_IntIndex(PO_dt, "ChokusoLstIdx", PO_ErrMsg)
            If RtnSts <> 0 Then
                Exit Function
            End If
            '倉庫明細１Lst
            RtnSts = DataColumn_IntIndex(PO_dt, "SoukoLstIdx", PO_ErrMsg)
            If RtnSts <> 0 Then
                Exit Function
            End If
            '摘要Lst
            RtnSts = DataColumn_IntIndex(PO_dt, "TekiyouLstIdx", PO_ErrMsg)
            If RtnSts <> 0 Then
                Exit Function
            End If
            '品種Lst
            RtnSts = DataColumn_IntIndex(PO_dt, "HinsyuLstIdx", PO_ErrMsg)
            If RtnSts <> 0 Then
                Exit Function
            End If
            '課税区分Lst
            RtnSts = DataColumn_IntIndex(PO_dt, "KazeiLstIdx", PO_ErrMsg)
            If RtnSts <> 0 Then
                Exit Function
            End If
            '補償課税区分Lst
            RtnSts = DataColumn_IntIndex(PO_dt, "HosyoKazeiLstIdx", PO_ErrMsg)
            If RtnSts <> 0 Then
                Exit Function
            End If
            '口座Lst
            RtnSts = DataColumn_IntIndex(PO_dt, "KozaLstIdx", PO_ErrMsg)
            If RtnSts <> 0 Then
                Exit Function
            End If
            'インポートするファイルの伝票を見るためのキー
            RtnSts = DataColumn_Str(PO_dt, "IMP_KEY", PO_ErrMsg)
            If RtnSts <> 0 Then
                Exit Function
            End If

            '-----------------------------------------------------------------------------------
            'ここまで 
            '-----------------------------------------------------------------------------------

            SetData_DataTable = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
             + st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Loads the numbering method for each slip type for company gstrKaiCd from C03_SAIBANOYA into
    ''' g_Saiban. The codes are mapped as follows: "4" feeds both Mit and Jyu, "5" Uri, "0" Htu, "1"
    ''' Sir, "6" Nyk and "3" Sha. Every one of these rows is required. The first one missing sets a
    ''' message naming its type and returns -255, leaving earlier types read and the rest at
    ''' EikyuRenban.
    ''' </summary>
    Public Function GetSaibanHou(ByRef PO_ErrMsg As String) As Integer
        Dim Sql As New StringBuilder
        GetSaibanHou = -255
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            Sql.Clear()
            Sql.AppendLine("SELECT ")
            Sql.AppendLine(" DEN_BNR_CD, ")
            Sql.AppendLine(" SAIBANHOU ")
            Sql.AppendLine("FROM C03_SAIBANOYA ")
            Sql.AppendLine("WHERE ")
            ' Apostrophes in the company code are doubled to keep the value inside the SQL string
            ' literal.
            Sql.AppendLine(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            Sql.AppendLine("ORDER BY DEN_BNR_CD ")
            ds = New DataSet
            ' A negative result from ExecuteAdapter counts as a failed query. Tables(0) is read
            ' only after this check.
            If gcnnMain.ExecuteAdapter(Sql.ToString, ds, "") < 0 Then
                PO_ErrMsg = "採番管理Mから採番方法の取得に失敗しました"
                Exit Function
            End If

            Dim dtSaiban As DataTable = ds.Tables(0)
            ' Rows.Find needs a primary key, and without one each Find call would throw. Duplicate
            ' DEN_BNR_CD values make setting the key throw, which the Catch reports as -255.
            dtSaiban.PrimaryKey = New DataColumn() {dtSaiban.Columns("DEN_BNR_CD")}

            With g_Saiban
                .Initialize()

                ' Find compares against the key column's type, so a string key is passed here.
                Dim row3 As DataRow = dtSaiban.Rows.Find("4")
                If row3 IsNot Nothing Then
                    ' Mit and Jyu both take their method from the same row. A DBNull or
                    ' non-numeric SAIBANHOU value throws and ends in the Catch.
                    .SaibanHou_Mit = CType(row3.Item("SAIBANHOU"), FKDef.genmSaibanHou)
                    .SaibanHou_Jyu = CType(row3.Item("SAIBANHOU"), FKDef.genmSaibanHou)
                Else
                    PO_ErrMsg = "採番管理Mから受注の採番方法の取得に失敗しました"
                    Exit Function
                End If

                Dim row2 As DataRow = dtSaiban.Rows.Find("5")
                If row2 IsNot Nothing Then
                    .SaibanHou_Uri = CType(row2.Item("SAIBANHOU"), FKDef.genmSaibanHou)
                Else
                    PO_ErrMsg = "採番管理Mから売上の採番方法の取得に失敗しました"
                    Exit Function
                End If

                Dim row1 As DataRow = dtSaiban.Rows.Find("0")
                If row1 IsNot Nothing Then
                    .SaibanHou_Htu = CType(row1.Item("SAIBANHOU"), FKDef.genmSaibanHou)
                Else
                    PO_ErrMsg = "採番管理Mから発注の採番方法の取得に失敗しました"
                    Exit Function
                End If

                Dim row8 As DataRow = dtSaiban.Rows.Find("1")
                If row8 IsNot Nothing Then
                    .SaibanHou_Sir = CType(row8.Item("SAIBANHOU"), FKDef.genmSaibanHou)
                Else
                    PO_ErrMsg = "採番管理Mから仕入の採番方法の取得に失敗しました"
                    Exit Function
                End If


                Dim row9 As DataRow = dtSaiban.Rows.Find("6")
                If row9 IsNot Nothing Then
                    .SaibanHou_Nyk = CType(row9.Item("SAIBANHOU"), FKDef.genmSaibanHou)
                Else
                    PO_ErrMsg = "採番管理Mから入金の採番方法の取得に失敗しました"
                    Exit Function
                End If

                Dim row7 As DataRow = dtSaiban.Rows.Find("3")
                If row7 IsNot Nothing Then
                    .SaibanHou_Sha = CType(row7.Item("SAIBANHOU"), FKDef.genmSaibanHou)
                Else
                    PO_ErrMsg = "採番管理Mから支払の採番方法の取得に失敗しました"
                    Exit Function
                End If

            End With

            GetSaibanHou = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + C_CHR_LINE_SEPARATER_vbcrlf + C_CHR_LINE_SEPARATER_vbcrlf +
                st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf + st.GetMethod.Name
        Finally
            Try
                ' The DataSet is disposed in Finally on every path, including each early Exit
                ' Function.
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' Loads the column layouts for Jyu and Uri from the C15_UNYO rows with PG_ID "C22", keyed
    ''' "Koumoku_Jyu" and "Koumoku_Uri". A stored value is a comma-separated list of column IDs,
    ''' each turned into a definition by MakeKoumokuDef. When a row is absent, every Nomal label in
    ''' the matching label list is used in list order with Key = True. m_Koumoku is reinitialized
    ''' first, so the other five lists are empty afterwards.
    ''' </summary>
    Public Function GetKoumoku(ByRef PO_ErrMsg As String) As Integer
        Dim Sql As New StringBuilder
        GetKoumoku = -255
        Dim ds As DataSet = Nothing
        Dim stKoumokuDef As New KoumokuDef

        Try
            PO_ErrMsg = ""

            Sql.Clear()
            Sql.AppendLine("SELECT UNYO_KEY, UNYO_VAL FROM C15_UNYO WHERE ")
            Sql.AppendLine(" PG_ID = 'C22' AND ")
            Sql.AppendLine(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            Sql.AppendLine("ORDER BY KEY_NM ")
            ds = New DataSet
            If gcnnMain.ExecuteAdapter(Sql.ToString, ds, "") < 0 Then
                PO_ErrMsg = "運用設定から設定項目の取得に失敗しました"
                Exit Function
            End If
            Dim dt As DataTable = ds.Tables(0)
            ' The key on UNYO_KEY is what makes the Rows.Find calls below possible. Duplicate keys
            ' throw and end in the Catch with -255.
            dt.PrimaryKey = New DataColumn() {dt.Columns("UNYO_KEY")}

            ' m_Koumoku is a module field, so With works on the field itself, and Initialize and
            ' AddSetKoumoku change the stored layout directly.
            With m_Koumoku
                .Initialize()

                Dim row3 As DataRow = dt.Rows.Find("Koumoku_Jyu")
                If row3 IsNot Nothing Then
                    ' StringSplitOptions.None keeps empty items, so the position of each ID in the
                    ' stored text is preserved.
                    Dim tmpAry As String() = CStr(row3.Item("UNYO_VAL")).Split(New String() {","}, StringSplitOptions.None)
                    For i As Integer = 0 To tmpAry.Length - 1
                        ' Only a trailing empty item is dropped. "A,B," splits into A, B and ""
                        ' and produces two columns, while an empty item in the middle, as in
                        ' "A,,B", is passed on to MakeKoumokuDef.
                        If i = tmpAry.Length - 1 And tmpAry(i) = "" Then
                            Exit For
                        End If
                        stKoumokuDef.Initialize()
                        stKoumokuDef.ID = tmpAry(i)
                        ' stKoumokuDef only carries the ID at this point. The stored definition is
                        ' the new one MakeKoumokuDef returns, with its row assigned by
                        ' AddSetKoumoku.
                        .AddSetKoumoku(enmTaisyo.Jyu, MakeKoumokuDef(stKoumokuDef.ID, enmTaisyo.Jyu))
                    Next
                Else
                    ' Fallback when no stored layout exists: every Nomal label, in label-list
                    ' order, with caption and isHdCol copied. colType is left at str.
                    For i As Integer = 0 To g_labelList_Jyu.Count - 1
                        If g_labelList_Jyu(i).isKoumokuType = genmImportFl.Nomal Then
                            stKoumokuDef.Initialize()
                            stKoumokuDef.ID = g_labelList_Jyu(i).labelTag
                            stKoumokuDef.JpnNm = g_labelList_Jyu(i).labelText
                            stKoumokuDef.Key = True
                            stKoumokuDef.isHdCol = g_labelList_Jyu(i).isHdCol
                            .AddSetKoumoku(enmTaisyo.Jyu, stKoumokuDef)
                        End If
                    Next
                End If


                Dim row2 As DataRow = dt.Rows.Find("Koumoku_Uri")
                If row2 IsNot Nothing Then
                    Dim tmpAry() As String = CStr(row2.Item("UNYO_VAL")).Split(New String() {","}, StringSplitOptions.None)
                    For i As Integer = 0 To tmpAry.Length - 1
                        If i = tmpAry.Length - 1 And tmpAry(i) = "" Then
                            Exit For
                        End If
                        stKoumokuDef.Initialize()
                        stKoumokuDef.ID = tmpAry(i)
                        .AddSetKoumoku(enmTaisyo.Uri, MakeKoumokuDef(stKoumokuDef.ID, enmTaisyo.Uri))
                    Next
                Else
                    For i As Integer = 0 To g_labelList_Uri.Count - 1
                        If g_labelList_Uri(i).isKoumokuType = genmImportFl.Nomal Then
                            stKoumokuDef.Initialize()
                            stKoumokuDef.ID = g_labelList_Uri(i).labelTag
                            stKoumokuDef.JpnNm = g_labelList_Uri(i).labelText
                            stKoumokuDef.Key = True
                            stKoumokuDef.isHdCol = g_labelList_Uri(i).isHdCol
                            .AddSetKoumoku(enmTaisyo.Uri, stKoumokuDef)
                        End If
                    Next
                End If
            End With

            GetKoumoku = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + C_CHR_LINE_SEPARATER_vbcrlf + C_CHR_LINE_SEPARATER_vbcrlf + _
                st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf + st.GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' Builds the column definition for an ID from the label list of its slip type, Jyu or Uri.
    ''' When the label is found, its caption, colType, isHdCol and Key (True for Nomal labels) are
    ''' copied.
    ''' </summary>
    Public Function MakeKoumokuDef(ByVal PI_KoumokuID As String _
                                   , ByVal PI_Taisyo As MDL_C22_Main.enmTaisyo) As KoumokuDef
        MakeKoumokuDef = New KoumokuDef
        Dim ListTarget As List(Of KoumokuLabel) = Nothing

        MakeKoumokuDef.Initialize()

        MakeKoumokuDef.ID = PI_KoumokuID

        Select Case PI_Taisyo
            Case enmTaisyo.Jyu
                ListTarget = g_labelList_Jyu

            Case enmTaisyo.Uri
                ListTarget = g_labelList_Uri
        End Select

        ' When no label matches, FindKoumokuList returns a default label whose labelText is
        ' Nothing.
        Dim labelItem As KoumokuLabel = FindKoumokuList(PI_KoumokuID, ListTarget, "")

        ' VB treats Nothing as equal to "" here, so a missing label goes to the Else branch and
        ' not to the copy.
        If labelItem.labelText <> "" Then
            MakeKoumokuDef.JpnNm = labelItem.labelText
            MakeKoumokuDef.colType = labelItem.colType
            MakeKoumokuDef.Key = (labelItem.isKoumokuType = genmImportFl.Nomal)
            MakeKoumokuDef.isHdCol = labelItem.isHdCol

        Else
            ' The message box waits for the user, once for each unknown ID. Processing then
            ' continues with a definition holding only ID, with type str and Key False.
            MessageBox.Show(PI_KoumokuID & "は定義されていません")

        End If
    End Function

    ''' <summary>
    ''' Marks the first label whose tag equals the ID as selected in the list for m_taisyo. IDs not
    ''' in the list are ignored. Flags are only ever set here and never cleared.
    ''' </summary>
    Public Sub SetKoumokuSelected(ByVal PI_KoumokuID As String)
        Dim CompList As List(Of KoumokuLabel) = Nothing

        Select Case m_taisyo
            Case enmTaisyo.Jyu
                CompList = g_labelList_Jyu
            Case enmTaisyo.Uri
                CompList = g_labelList_Uri
        End Select
        ' Only the first matching tag is updated. A repeated tag later in the list keeps its old
        ' flag.
        For i As Integer = 0 To CompList.Count - 1
            If CompList(i).labelTag = PI_KoumokuID Then
                Dim tmp As KoumokuLabel = CompList(i)   'Listは構造体要素を変更できないため
                tmp.isSelected = True
                CompList(i) = tmp
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the isSelected flag of the first label with a matching tag, or False when none
    ''' matches. This matches the first-match rule in SetKoumokuSelected.
    ''' </summary>
    Public Function IsKoumokuSelected(ByVal PI_KoumokuID As String) As Boolean
        IsKoumokuSelected = False
        Dim CompList As List(Of KoumokuLabel) = Nothing

        Select Case m_taisyo
            Case enmTaisyo.Jyu
                CompList = g_labelList_Jyu
            Case enmTaisyo.Uri
                CompList = g_labelList_Uri
        End Select
        For i As Integer = 0 To CompList.Count - 1
            If CompList(i).labelTag = PI_KoumokuID Then
                IsKoumokuSelected = CompList(i).isSelected
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Marks every configured column of the current type as selected in its label list, using the
    ''' layout GetKoumoku built. Only Jyu and Uri are handled, and other types set a message and
    ''' return -255. Flags from earlier calls stay set, because nothing here clears them.
    ''' </summary>
    Public Function ChkImpKoumoku(ByRef PO_ErrMsg As String) As Integer
        ChkImpKoumoku = -255
        Try
            Select Case m_taisyo
                Case enmTaisyo.Jyu
                    For i As Integer = 0 To m_Koumoku.Koumoku_Jyu.Count - 1
                        SetKoumokuSelected(m_Koumoku.Koumoku_Jyu(i).ID)
                    Next
                Case enmTaisyo.Uri
                    For i As Integer = 0 To m_Koumoku.Koumoku_Uri.Count - 1
                        SetKoumokuSelected(m_Koumoku.Koumoku_Uri(i).ID)
                    Next
                Case Else
                    PO_ErrMsg = "処理対象が不正です。"
                    Exit Function

            End Select

            ChkImpKoumoku = 0
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
                + st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Stores one setting (key, display name and value) for program C22 and company gstrKaiCd in
    ''' C15_UNYO, updating the row or inserting it if needed. Every value is embedded with
    ''' apostrophes doubled. Returns 0 on success, and -255 with a message naming the failed step
    ''' otherwise.
    ''' </summary>
    Public Function SaveUserJoken(ByRef PI_Key As String, ByRef PI_Nm As String, ByRef PI_Val As String, ByRef PO_ErrMsg As String) As Integer

        Dim UpdCnt As Integer
        Dim Sql As New StringBuilder
        Dim RtnSts As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Dim cedInsUpdNm As New List(Of String)
        Dim cedInsUpdVal As New List(Of String)
        Dim cedInsUpdKbn As New List(Of String)
        SaveUserJoken = -255

        Try
            Sql.Length = 0
            ' The SELECT reads the company's C22 rows WITH (UPDLOCK), which in SQL Server holds
            ' update locks until the transaction ends. Its data is not used.
            Sql.AppendLine("SELECT * FROM C15_UNYO WITH (UPDLOCK) WHERE ")
            Sql.AppendLine(" PG_ID = 'C22' AND ")
            Sql.AppendLine(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            ds = New DataSet
            RtnSts = gcnnMain.ExecuteAdapter(Sql.ToString, ds, "")
            If RtnSts < 0 Then
                PO_ErrMsg = "運用設定マスタのロックに失敗しました。"
                Exit Function
            End If

            ' The locked rows' data is not needed, so the DataSet is released at once. Setting it
            ' to Nothing keeps later code from touching the disposed object.
            ds.Dispose()
            ds = Nothing

            Sql.Length = 0
            Sql.AppendLine("UPDATE C15_UNYO SET ")
            Sql.AppendLine(" KEY_NM = '" & Replace(PI_Nm, "'", "''") & "', ")
            Sql.AppendLine(" UNYO_VAL = '" & Replace(PI_Val, "'", "''") & "', ")
            ' Both the maintenance date here and the dates in the insert come from
            ' GetSvrTime(False).
            Sql.AppendLine(" MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "', ")
            Sql.AppendLine(" INPMAN = '" & Replace(gstrInpMan, "'", "''") & "', ")
            Sql.AppendLine(" CNTER = CNTER+1 ")
            Sql.AppendLine("WHERE ")
            Sql.AppendLine(" UNYO_KEY = '" & Replace(PI_Key, "'", "''") & "' AND ")
            Sql.AppendLine(" PG_ID = 'C22' AND ")
            Sql.AppendLine(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            ' UpdCnt receives the number of rows the UPDATE changed, and CNTER goes up by one on
            ' each update.
            RtnSts = gcnnMain.RunSql(Sql.ToString, UpdCnt)

            ' Any count other than 1 after a successful update leads to the insert, for example 0
            ' when no row exists yet for this key. Both dates in the insert use the same
            ' server-time call.
            If RtnSts = Com01Def.Com01Err.Ok And Not (UpdCnt = 1) Then
                Sql.Length = 0
                Sql.AppendLine("INSERT INTO C15_UNYO ")
                Sql.AppendLine("(")
                Sql.AppendLine(" KAISYA_CD, PG_ID, ")
                Sql.AppendLine(" UNYO_KEY, ")
                Sql.AppendLine(" KEY_NM, ")
                Sql.AppendLine(" UNYO_VAL, ")
                Sql.AppendLine(" TRK_YMD , ")
                Sql.AppendLine(" MNT_YMD , ")
                Sql.AppendLine(" INPMAN ")
                Sql.AppendLine(") VALUES ( ")
                Sql.AppendLine("'" & Replace(gstrKaiCd, "'", "''") & "', 'C22', ")
                Sql.AppendLine("'" & Replace(PI_Key, "'", "''") & "', ")
                Sql.AppendLine("'" & Replace(PI_Nm, "'", "''") & "', ")
                Sql.AppendLine("'" & Replace(PI_Val, "'", "''") & "', ")
                Sql.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
                Sql.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
                Sql.AppendLine("'" & Replace(gstrInpMan, "'", "''") & "' ")
                Sql.AppendLine(")")
                ' The insert result is tested against 0, and any other value fails the whole save
                ' with -255.
                RtnSts = gcnnMain.RunSql(Sql.ToString, 0)
                If RtnSts = 0 Then
                Else
                    PO_ErrMsg = "運用設定マスタの追加に失敗しました。"
                    Exit Function
                End If
            ElseIf RtnSts <> 0 Then
                PO_ErrMsg = "運用設定マスタの更新に失敗しました。"
                Exit Function
            End If

            SaveUserJoken = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
             + st.GetMethod.Name
        End Try

        Return SaveUserJoken
    End Function

    ''' <summary>
    ''' Runs the Jyu builder and then the Uri builder, stopping at the first negative result. If the
    ''' Jyu step fails, the Uri step is skipped, and PO_ErrMsg holds whatever the failing builder
    ''' wrote.
    ''' </summary>
    Public Function MakeKoumokuList(ByRef PO_ErrMsg As String) As Integer
        MakeKoumokuList = -255
        Try
            PO_ErrMsg = ""

            If MakeKoumokuList_Jyu(PO_ErrMsg) < 0 Then
                Exit Function
            End If

            If MakeKoumokuList_Uri(PO_ErrMsg) < 0 Then
                Exit Function
            End If
            MakeKoumokuList = 0
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
                + st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Linear search by labelTag that returns a copy of the first match. PO_ErrMsg is never
    ''' written. A Nothing list throws to the caller, because nothing here catches it.
    ''' </summary>
    Public Function FindKoumokuList(ByVal PI_KoumokuID As String _
                                    , ByRef PI_List As List(Of KoumokuLabel) _
                                    , ByRef PO_ErrMsg As String) As KoumokuLabel

        For i As Integer = 0 To PI_List.Count - 1
            If PI_List(i).labelTag = PI_KoumokuID Then
                FindKoumokuList = PI_List(i)
                Exit Function
            End If
        Next

        ' With no match the result is a default KoumokuLabel: strings Nothing, numbers 0, and
        ' flags False, including labelVisible, because Initialize is not called. Callers detect
        ' this through the empty labelText.
        FindKoumokuList = New KoumokuLabel
    End Function
    ''' <summary>
    ''' 金額から行別消費税を計算(再計算用)
    ''' </summary>
    ''' <param name="PI_Kin">金額</param>
    ''' <param name="PI_TaxProcFl">税処理計算区分</param>
    ''' <param name="PI_TaxHsuFl">税端数処理区分</param>
    ''' <param name="PI_Zeirit">消費税率</param>
    ''' <param name="PO_Zeioff">消費税抜き額(行右側下)</param>
    ''' <param name="PO_Zei">消費税(行右側上)</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AutoCalc_LineZei(ByVal PI_Kin As Decimal _
                                , ByVal PI_TaxProcFl As FKDef.genmTaxProcFl _
                                , ByVal PI_TaxHsuFl As FKDef.genmTaxHsuFl _
                                , ByVal PI_Zeirit As Integer _
                                , ByRef PO_Zeioff As Decimal _
                                , ByRef PO_Zei As Decimal _
                                , ByRef PO_ErrMsg As String) As Integer
        ' Computes the line tax and the tax-excluded amount from an amount. Both results must lie
        ' within ±99,999,999,999. Outside that range, or on an OverflowException, both outputs
        ' become 0, PO_ErrMsg gets the overflow message and the result stays -255.
        AutoCalc_LineZei = -255
        Dim tmpOv As Boolean = False

        Dim rtnZei As Decimal
        rtnZei = 0
        Dim rtnZeiOff As Decimal
        rtnZeiOff = 0

        Try
            PO_ErrMsg = ""

            ' Only the two Soto processing kinds compute tax. Every other kind returns tax 0 and a
            ' tax-excluded amount equal to the amount, so 1000 gives 0 and 1000.
            Select Case PI_TaxProcFl
                Case FKDef.genmTaxProcFl.SotoUkeToriShori, FKDef.genmTaxProcFl.SotoUkeKeisanFix

                    ' CType between the two enums passes the numeric value of PI_TaxHsuFl
                    ' unchanged as the rounding kind.
                    Call COM07_CalcZeiOff(PI_Kin, PI_Zeirit _
                              , Com07_Zeikbn.Soto, CType(PI_TaxHsuFl, Com07_RoundKbn), rtnZeiOff, rtnZei)
                ' With no tax computed, the amount is already tax-excluded and needs no range
                ' concern beyond the check below.
                Case Else
                    rtnZei = 0
                    rtnZeiOff = PI_Kin

            End Select

            ' 100,000,000,000 in either output exceeds the limit and takes the overflow path.
            ' Exactly 99,999,999,999 is still accepted.
            If (-99999999999D).CompareTo(rtnZei) <= 0 AndAlso _
                rtnZei.CompareTo(99999999999D) <= 0 AndAlso _
                (-99999999999D).CompareTo(rtnZeiOff) <= 0 AndAlso _
                rtnZeiOff.CompareTo(99999999999D) <= 0 Then
                AutoCalc_LineZei = 0
            Else
                tmpOv = True
            End If
        Catch ovex As OverflowException
            tmpOv = True

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + C_CHR_LINE_SEPARATER_vbcrlf _
             + st.GetMethod.Name
        Finally
            ' Finally runs before the outputs are assigned, so on overflow the zeros reach the
            ' caller. On any other exception the outputs get whatever rtnZei and rtnZeiOff held
            ' when it was thrown.
            If tmpOv Then
                rtnZei = 0
                rtnZeiOff = 0
                PO_ErrMsg = "行別消費税の自動計算でオーバーフローしました。数量、単価を再入力して下さい。"
            End If
        End Try
        ' The outputs are assigned on every path, failures included, so callers should check the
        ' result before using them.
        PO_Zei = rtnZei
        PO_Zeioff = rtnZeiOff
    End Function


End Module
