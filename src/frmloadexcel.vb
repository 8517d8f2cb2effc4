''' <summary>
''' Excel import mapping. The caller sets Tablecols ("col1|col2|...|") and Text ("导入-" + workbook path).
''' Row 0 of the first sheet holds the headings; each target column is mapped to a sheet column or to
''' none. After OK, colsvalue(1..N) holds each target column's values joined with "|", all of the same count.
''' </summary>
Public Class frmloadexcel
    Public Tablecols As String
    Public colsvalue() As String
    Dim Mysheet As C1.C1Excel.XLSheet
    Dim combos As New List(Of ComboBox)

    Private Sub frmloadexcel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim book As New C1.C1Excel.C1XLBook
            ' Substring(3) skips the three-character "导入-" prefix and keeps the workbook path.
            book.Load(Me.Text.Substring(3))
            Mysheet = book.Sheets(0)
            Dim heads As New List(Of String)
            For c As Integer = 0 To Mysheet.Columns.Count - 1
                heads.Add(Convert.ToString(Mysheet(0, c).Value))
            Next
            ' Prefixing "" turns a Nothing Tablecols into an empty string. The trailing "|" leaves
            ' an empty last element, which the loop skips by stopping at Length - 2. For example,
            ' "A|B|" splits to {"A","B",""} and gives two rows.
            Dim cols() As String = ("" & Tablecols).Split("|"c)
            For k As Integer = 0 To cols.Length - 2
                Dim lbl As New Label
                lbl.Text = cols(k)
                lbl.Location = New Point(10, 10 + k * 28)
                lbl.Size = New Size(150, 20)
                Dim cmb As New ComboBox
                cmb.DropDownStyle = ComboBoxStyle.DropDownList
                cmb.Items.Add("")
                cmb.Items.AddRange(heads.ToArray)
                cmb.Location = New Point(170, 7 + k * 28)
                cmb.Size = New Size(170, 20)
                ' Item 0 is the blank entry, so heading c is item c + 1. An unmatched column gets
                ' IndexOf -1 + 1 = 0, the blank, meaning no source column.
                cmb.SelectedIndex = heads.IndexOf(cols(k)) + 1
                Panel1.Controls.Add(lbl)
                Panel1.Controls.Add(cmb)
                combos.Add(cmb)
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Try
            If Mysheet Is Nothing OrElse Mysheet.Rows.Count < 2 Then
                MsgBox("工作表中没有可导入的数据！", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            ' The array gets indices 0..N. Slot 0 stays unset, so target column k is stored at
            ' index k.
            ReDim colsvalue(combos.Count)
            For k As Integer = 1 To combos.Count
                ' A blank choice gives -1. That column then gets one empty string per data row, so
                ' every entry keeps the same count.
                Dim c As Integer = combos(k - 1).SelectedIndex - 1
                ' Row 0 holds the headings, so a sheet with 5 rows gives values indices 0..3: four
                ' data values.
                Dim values(Mysheet.Rows.Count - 2) As String
                For r As Integer = 1 To Mysheet.Rows.Count - 1
                    If c >= 0 Then values(r - 1) = Convert.ToString(Mysheet(r, c).Value) Else values(r - 1) = ""
                    If values(r - 1).Contains("|") Then
                        ' Leaving here keeps colsvalue partly filled and DialogResult unset, so
                        ' the dialog stays open for a correction.
                        MsgBox("数据中不能包括'|'字符,请修改！", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If
                Next
                colsvalue(k) = String.Join("|", values)
            Next
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
