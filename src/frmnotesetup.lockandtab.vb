' The code lets this form fill the property tree grid from a rule string, lock or unlock the
' selected controls, and reorder their tab sequence. The lock and tab handlers write into the
' Tmbmx row whose "控件名称" matches a control name, then set haschange. Mycontrol holds the selected
' control names, separated by semicolons.
Imports C1.Win.C1FlexGrid.Util
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports Microsoft.Win32
Imports System
Imports System.Security.Principal
Imports System.Runtime.InteropServices
Imports JRO
Imports DAO
Partial Public Class frmnotesetup
    Inherits System.Windows.Forms.Form
#Region "变量和模块引用"
#End Region

    ''' <summary>
    ''' Each semicolon-separated entry ends in a separator character and a one-digit level, so
    ''' "打印,0" becomes caption "打印" at node level 0. Entries shorter than two characters throw, and
    ''' the error is shown in a message box.
    ''' </summary>
    Private Sub Mypropretyitem(ByVal s As String)  ' 取属性项
        Try
            Dim i As Integer
            Dim AOption As String
            ' Only the header row is kept, so earlier items are discarded before the rebuild.
            frmCtlProprety.flex.Rows.Count = 1
            Dim rule() As String
            rule = s.Split(";")
            For i = 0 To rule.Length - 1
                AOption = rule(i)
                frmCtlProprety.flex.Rows.Add()
                frmCtlProprety.flex(frmCtlProprety.flex.Rows.Count - 1, 0) = AOption.Substring(0, Len(AOption) - 2)
                frmCtlProprety.flex.Rows(frmCtlProprety.flex.Rows.Count - 1).IsNode = True
                frmCtlProprety.flex.Rows(frmCtlProprety.flex.Rows.Count - 1).Node.Level = AOption.Substring(Len(AOption) - 1, 1)
                ' Only level-0 rows are coloured, picked by caption; any other top-level caption
                ' falls to SteelBlue.
                If AOption.Substring(Len(AOption) - 1, 1) = 0 Then
                    Select Case AOption.Substring(0, Len(AOption) - 2)
                        Case "打印"
                            frmCtlProprety.flex.Rows(frmCtlProprety.flex.Rows.Count - 1).StyleNew.BackColor = Color.Orange
                        Case "关联数据源"
                            frmCtlProprety.flex.Rows(frmCtlProprety.flex.Rows.Count - 1).StyleNew.BackColor = Color.Lime
                        Case Else
                            frmCtlProprety.flex.Rows(frmCtlProprety.flex.Rows.Count - 1).StyleNew.BackColor = Color.SteelBlue
                    End Select
                End If
            Next
        Catch caught As Exception
            MsgBox(caught.Message)
        End Try
    End Sub
    Private Sub 加锁ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlock.Click, 加锁ToolStripMenuItem.Click, 加锁ToolStripMenuItem1.Click
        Try

            Dim p As Short
            ' The scan runs backwards so that removing unnamed controls does not shift the indices
            ' still to be visited. It covers only indices below Controls.Count minus the Tmbmx row
            ' count.
            For p = MDIchild.Controls.Count - Tmbmx.DataTable.Rows.Count - 1 To 0 Step -1
                If MDIchild.Controls.Item(p).Name.ToString = "" Then
                    MDIchild.Controls.RemoveAt(p)
                End If
            Next

            Dim j As Int16
            Dim i As Int16 = 0
            Dim Alock As Boolean
            Dim v As String
            ' The button caption is the lock state: showing "解锁" means the controls are locked, so
            ' this click unlocks them and flips the caption.
            If btnlock.Text = "解锁" Then
                btnlock.Text = "加锁"
                Alock = False
            Else
                btnlock.Text = "解锁"
                Alock = True
            End If
            For Each v In Mycontrol.Split(";")
                ' Only the first matching row is updated, and names with no row are skipped.
                For j = 0 To Tmbmx.DataTable.Rows.Count - 1
                    If Tmbmx.DataTable.Rows(j).Item("控件名称") = v Then
                        Tmbmx.DataTable.Rows(j).Item("M加锁") = Alock
                        Exit For
                    End If
                Next
            Next

            i = 0
            For Each v In Mycontrol.Split(";")
                ' The first name in Mycontrol gets colorframe with True and every later name gets
                ' False.
                If i <> 0 Then
                    colorframe(MDIchild.Controls.Item(v), False)
                Else
                    colorframe(MDIchild.Controls.Item(v), True)
                End If
                i = i + 1
            Next
            haschange = True
        Catch caught As Exception
            MsgBox(caught.Message)
        End Try
    End Sub

    Private Sub TAB键顺序ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TAB键顺序ToolStripMenuItem.Click
        Try
            Using frmTab As New frmTab
            Dim Etmbmx As New C1.Data.Express.C1ExpressView()
            Etmbmx.BindingContextCtrl = Me
            Etmbmx.ExpressTableComponent = Tmbmx
            Etmbmx.ExpressTableName = "Tmbmx"
            Etmbmx.FullTableName = "frmnotesetup.Tmbmx"
            ' Sorting by TAB makes the list open in the current tab order.
            Etmbmx.Sort = "TAB asc"
            Dim i As Int16
            Dim j As Int16
            Dim k As Int16
            For i = 0 To Etmbmx.Count - 1
                frmTab.ListBox1.Items.Add(Etmbmx(i).Item("控件名称"))
            Next
            If frmTab.ShowDialog = DialogResult.OK Then
                ' A control's new TAB value is its list position; for example, the third item gets
                ' 2. If the dialog is not confirmed with OK, the table and haschange stay
                ' unchanged.
                For j = 0 To frmTab.ListBox1.Items.Count - 1
                    For k = 0 To Tmbmx.DataTable.Rows.Count - 1
                        If Tmbmx.DataTable.Rows(k).Item("控件名称") = frmTab.ListBox1.Items.Item(j) Then
                            Tmbmx.DataTable.Rows(k).Item("TAB") = j
                            Exit For
                        End If
                    Next
                Next
                haschange = True
            End If
            End Using
        Catch caught As Exception
            MsgBox(caught.Message)
        End Try
    End Sub
End Class
