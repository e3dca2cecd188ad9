' Hosts a report viewer control that previews a report document, sends it to a printer or saves it
' as an Excel file. The constructor sets up the viewer and works out two printer names: one from
' the caller or the default printer, and one from the INI file. SetDocument must be called next:
' it loads the document and re-applies the first printer name. After that, PrintDirect or
' ExcelOutDirect acts on the loaded document and then clears the viewer. Every public step catches
' its own exceptions and shows them in a message box instead of passing them to the caller.
Option Explicit On

Imports System.Drawing.Printing

Public Class FRM_COM01_Preview

    '------------------------------------------------------------------------------
    '   モジュール定数
    '------------------------------------------------------------------------------
    ' モジュール名
    Const C_MODULE_NAME As String = "印刷・プレビュー"

    '------------------------------------------------------------------------------
    '   モジュール変数
    '------------------------------------------------------------------------------
    Private m_document As AdvanceSoftware.VBReport7.Document
    ''' <summary>
    ''' Printer name chosen in the constructor and applied again in SetDocument; it stays blank only
    ''' if the system reports no default printer name.
    ''' </summary>
    Private m_PrinterNm As String = ""

    '------------------------------------------------------------------------------
    '   関数名    : New
    '   機能      : コンストラクタ
    '   返り値     : なし
    '------------------------------------------------------------------------------
    Public Sub New(ByVal PI_DialogTitle As String _
                 , ByVal PI_SaveFileNm As String _
                 , ByVal PI_PrinterNm As String _
                 , Optional ByVal PI_OverFit As Boolean = True)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Me.Text = PI_DialogTitle
        Me.WindowState = FormWindowState.Maximized

        With ViewerControl1
            .OverFit = PI_OverFit           ' 拡大率自動計算を行う
            .ViewZoom = -1
            .SaveMessage = ""                     ' ファイル保存メッセージ設定

            .SaveFileName = PI_SaveFileNm   '保存先指定

            .ShowUseExcelPrint = False

            ' Trim makes a name of spaces count as blank, so " " falls back to the default printer
            ' just as "" does.
            If PI_PrinterNm.Trim = "" Then
                '渡されたPrinterNm値が ブランクの場合、通常使うプリンターで印刷する
                Dim Prt As New PrintDocument()
                ' A new PrintDocument's PrinterSettings point at the system default printer, so
                ' its name is taken from there.
                Me.m_PrinterNm = Prt.PrinterSettings.PrinterName
            Else
                'パラメータ指定がある場合、指定プリンター名で印刷する
                Me.m_PrinterNm = PI_PrinterNm
            End If

            Dim lc_PrinterName As String = ""
            ' Reads the Printer/IniPrinter key; lc_PrinterName stays "" when no value is returned,
            ' which selects the fallback below.
            Call Com05.Com05_IniGet( _
                                    FK01.gstrMyIniFullPath, "Printer", "IniPrinter", lc_PrinterName)

            ' This INI-based choice lasts only until SetDocument, which replaces it whenever
            ' m_PrinterNm is non-blank.
            If lc_PrinterName = "" Then
                ' プリンター名が取得できていない場合、固定の名前をセット
                .SetPrinter(False, "Microsoft XPS Document Writer")
            Else
                ' プリンター名が取得できた場合、その名称をセット
                .SetPrinter(False, lc_PrinterName)
            End If
        End With

    End Sub

    ''' <summary>
    ''' Stores the document, clears the viewer, sets the printer, then assigns the document. A
    ''' failure at any step is shown to the user, not thrown.
    ''' </summary>
    Public Sub SetDocument(ByVal PI_Doc As AdvanceSoftware.VBReport7.Document)
        Dim EM As String = ""

        Try
            Me.m_document = PI_Doc

            Me.ViewerControl1.Clear()
            ' Applying the printer here overrides the INI printer set in the constructor, so a
            ' caller-given or default printer wins over the INI value.
            If Me.m_PrinterNm.Trim <> "" Then
                'パラメータ指定がある場合、指定プリンター名で印刷する
                Me.ViewerControl1.SetPrinter(False, Me.m_PrinterNm)
            End If

            Me.ViewerControl1.Document = Me.m_document

        Catch exp As Exception
            ' Frame 0 of a trace built inside the catch is the current method, so the message
            ' names the method that caught the error, not where it was thrown.
            Dim st As New System.Diagnostics.StackTrace()         'スタックフレームの作成
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)  'スタックフレームの取得
            EM = exp.Message & vbCrLf & vbCrLf _
             & sf.GetMethod.ReflectedType.ToString & vbCrLf _
             & sf.GetMethod.Name      'エラーが発生したメソッド名
        Finally
            '---------------------------
            'エラーメッセージボックス
            '---------------------------
            If EM <> "" Then
                MessageBox.Show(EM, C_MODULE_NAME _
                              , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Exit Sub
    End Sub

    ''' <summary>
    ''' Prints the document loaded by SetDocument, then clears the viewer; to print again,
    ''' SetDocument must be called again.
    ''' </summary>
    Public Sub PrintDirect()
        Dim EM As String = ""

        Try
            ' 印刷指示
            Me.ViewerControl1.PrintOut()

            ' プレビューコントロールクリア
            Me.ViewerControl1.Clear()

        Catch exp As Exception
            Dim st As New System.Diagnostics.StackTrace()         'スタックフレームの作成
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)  'スタックフレームの取得
            EM = exp.Message & vbCrLf & vbCrLf _
             & sf.GetMethod.ReflectedType.ToString & vbCrLf _
             & sf.GetMethod.Name      'エラーが発生したメソッド名
        Finally
            '---------------------------
            'エラーメッセージボックス
            '---------------------------
            If EM <> "" Then
                MessageBox.Show(EM, C_MODULE_NAME _
                              , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Exit Sub
    End Sub

    ''' <summary>
    ''' Saves to the SaveFileName given to the constructor in the 2003 Excel format, then clears the
    ''' viewer the same way PrintDirect does.
    ''' </summary>
    Public Sub ExcelOutDirect()
        Dim EM As String = ""

        Try
            ' Excel出力指示
            Me.ViewerControl1.SaveAs( _
                            Me.ViewerControl1.SaveFileName _
                          , AdvanceSoftware.VBReport7.xlsVersion.V2003)

            ' プレビューコントロールクリア
            Me.ViewerControl1.Clear()

        Catch exp As Exception
            Dim st As New System.Diagnostics.StackTrace()         'スタックフレームの作成
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)  'スタックフレームの取得
            EM = exp.Message & vbCrLf & vbCrLf _
             & sf.GetMethod.ReflectedType.ToString & vbCrLf _
             & sf.GetMethod.Name      'エラーが発生したメソッド名
        Finally
            '---------------------------
            'エラーメッセージボックス
            '---------------------------
            If EM <> "" Then
                MessageBox.Show(EM, C_MODULE_NAME _
                              , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Exit Sub

    End Sub

    ''' <summary>
    ''' Clears the viewer whenever the form closes, including after a print or save has already
    ''' cleared it.
    ''' </summary>
    Private Sub FRM_COM01_Preview_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim EM As String = ""

        Try
            Me.ViewerControl1.Clear()

        Catch exp As Exception
            Dim st As New System.Diagnostics.StackTrace()         'スタックフレームの作成
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)  'スタックフレームの取得
            EM = exp.Message & vbCrLf & vbCrLf _
             & sf.GetMethod.ReflectedType.ToString & vbCrLf _
             & sf.GetMethod.Name      'エラーが発生したメソッド名
        Finally
            '---------------------------
            'エラーメッセージボックス
            '---------------------------
            If EM <> "" Then
                MessageBox.Show(EM, C_MODULE_NAME _
                              , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Exit Sub
    End Sub

End Class
