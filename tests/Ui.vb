Imports System.Reflection
Imports NUnit.Framework

''' <summary>
''' Drives forms as a user would: clicks a named control and answers the modal message boxes and
''' dialogs the code opens, keeping their texts in Messages.
''' </summary>
Public Class Ui
    Implements IDisposable
    Public ReadOnly Messages As New List(Of String)
    Public Answer As DialogResult = DialogResult.OK
    ''' <summary>Type names of the other modal forms to close once shown (their captions go to Messages).</summary>
    Public ReadOnly CloseForms As New List(Of String)
    Private WithEvents m_timer As New Timer With {.Interval = 50}

    Public Sub New()
        m_timer.Start()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs) Handles m_timer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType.Name = "MessageBoxForm" Then
                Messages.Add(CStr(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.DialogResult = Answer
                f.Close()
            ElseIf CloseForms.Contains(f.GetType.Name) AndAlso f.Visible Then
                Messages.Add(f.Text)
                f.Close()
            End If
        Next
    End Sub

    Public Shared Function Find(Of T As Control)(ByVal frm As Control, ByVal name As String) As T
        Return CType(frm.Controls.Find(name, True)(0), T)
    End Function

    Public Shared Sub Click(ByVal frm As Control, ByVal name As String)
        Click(Find(Of Control)(frm, name))
    End Sub

    ''' <summary>Raises the control's Click as a mouse click would, also on a tab page not in front.</summary>
    Public Shared Sub Click(ByVal ctl As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>Logs in as the program, shows a new T and waits until it is ready.</summary>
    Public Shared Function Shown(Of T As Form)(ByVal pgId As String) As T
        TestServer.Login(pgId)
        Dim frm As T = Activator.CreateInstance(Of T)()
        frm.Show()
        Wait(frm)
        Return frm
    End Function

    ''' <summary>Pumps messages until the form is enabled again (its worker is done).</summary>
    Public Shared Sub Wait(ByVal frm As Form, Optional ByVal seconds As Integer = 20)
        Dim t As Date = Now.AddSeconds(seconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop Until frm.Enabled OrElse Now > t
        Application.DoEvents()
    End Sub

    ''' <summary>Clicks the button as a user does: focus moves to it first.</summary>
    Public Shared Sub Press(ByVal frm As Form, ByVal name As String)
        frm.ActiveControl = Find(Of Button)(frm, name)
        Click(frm, name)
    End Sub

    Public Shared Function Sheet(ByVal frm As Form, Optional ByVal name As String = "spdMain") As FarPoint.Win.Spread.SheetView
        Return Find(Of FarPoint.Win.Spread.FpSpread)(frm, name).ActiveSheet
    End Function

    Public Shared Function RowOf(ByVal sh As FarPoint.Win.Spread.SheetView, ByVal col As Integer, ByVal text As String) As Integer
        For r As Integer = 0 To sh.RowCount - 1
            If sh.Cells(r, col).Text.Trim = text Then Return r
        Next
        Return -1
    End Function

    ''' <summary>Calls the form's non-public method.</summary>
    Public Shared Function Invoke(ByVal frm As Form, ByVal name As String, ParamArray ByVal args() As Object) As Object
        Return frm.GetType.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, args)
    End Function

    ''' <summary>Deletes the workbook the key writes, presses the key and returns the workbook's cells as text.</summary>
    Public Function Book(ByVal frm As Form, ByVal key As String, ByVal file As String) As String
        Dim path As String = IO.Path.Combine(gstrMyTmpDirNm, file)
        IO.File.Delete(path)
        Press(frm, key)
        Assert.That(IO.File.Exists(path), path & " " & String.Join(" / ", Messages))
        Return Cells(path)
    End Function

    ''' <summary>F10 with preview: the preview closes and the printed document is saved and read back.</summary>
    Public Function Printed(ByVal frm As Form, ByVal doc As String) As String
        CloseForms.Add("FRM_COM01_Preview")
        Find(Of CheckBox)(frm, "chkPreview").Checked = True
        Press(frm, "btnF10")
        Dim rep = CType(frm.GetType.GetProperty("XlsxReport1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), AdvanceSoftware.VBReport7.Xlsx.XlsxReport)
        Dim path As String = IO.Path.Combine(gstrMyTmpDirNm, "printed.xlsx")
        Call New AdvanceSoftware.VBReport7.ViewerControl With {.Document = rep.GetDocument(doc)}.SaveAs(path, AdvanceSoftware.VBReport7.xlsVersion.V2003)
        Return Cells(path)
    End Function

    ''' <summary>Selects every row, presses F9, confirms the CSV dialog and returns the file it wrote.</summary>
    Public Shared Function Csv(ByVal frm As Form, ByVal file As String) As String
        Dim path As String = IO.Path.Combine(gstrMyTmpDirNm, file)
        IO.File.Delete(path)
        Click(frm, "btnAllCancel")
        Click(frm, "btnAllChoose")
        Using t As New Timer With {.Interval = 100, .Enabled = True}
            AddHandler t.Tick, Sub() Application.OpenForms.OfType(Of FRM_FK31_001).ToList.ForEach(Sub(f) Click(f, "btnOk"))
            Click(frm, "btnF9")
        End Using
        Return IO.File.ReadAllText(path, Text.Encoding.GetEncoding("shift_jis"))
    End Function

    Private Shared Function Cells(ByVal path As String) As String
        Using pkg As New OfficeOpenXml.ExcelPackage(New IO.FileInfo(path))
            Return String.Join("|", pkg.Workbook.Worksheets.SelectMany(Function(w) w.Cells(w.Dimension.Address)).Select(Function(c) c.Text))
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        m_timer.Dispose()
    End Sub
End Class
