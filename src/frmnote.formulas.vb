' Computes field values on the form's editing panel from template formulas and from rows picked in
' lookup dropdowns. Each control in BackPanel is paired by index with the Tmbmx row that gives its
' type, name, lookup table and field, group and MT2. The shared field consel holds the index of
' the control being worked on. Focus and mouse-down set consel, enable saving only for fields
' bound to a lookup field, and make checkboxes that share MT2 exclusive. myValueChanged runs the
' formulas stored in Tpjmb row 0 and writes each result through Recontrol, and MyRowChange fills
' sibling fields from a picked dropdown row.
Imports System.Runtime.InteropServices
Imports C1.Win.C1List
Imports System.IO.Ports

Partial Public Class frmnote
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the picked row of a lookup dropdown into the other panel fields that share the
    ''' selected field's lookup table and group. Each of those fields then runs through
    ''' myValueChanged, so formulas that depend on it are applied as well.
    ''' </summary>
    Private Sub MyRowChange(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Only Normal data mode is handled, so a dropdown in any other mode fills nothing.
            If sender.DataMode = DataModeEnum.Normal Then
                Dim n As Int16
                ' n indexes both BackPanel.Controls and Tmbmx.Rows, which relies on the panel
                ' holding exactly one control per template row, in the same order.
                For n = 0 To BackPanel.Controls.Count - 1
                    If IsDBNull(Tmbmx.Rows(n).Item("关联表名称")) = False And IsDBNull(Tmbmx.Rows(n).Item("分组")) = False Then
                        ' A sibling must match the current field on both lookup table and group,
                        ' and must not be the current field itself. For example, two fields on the
                        ' same table but in groups 1 and 2 are not filled from each other's
                        ' dropdown.
                        If Tmbmx.Rows(n).Item("关联表名称") = Tmbmx.Rows(consel).Item("关联表名称") And comboopen = True And n <> consel And Tmbmx.Rows(n).Item("分组") = Tmbmx.Rows(consel).Item("分组") Then
                            Select Case Tmbmx.Rows(n).Item("M控件类型")
                                Case "下拉框"
                                    Dim con As Mycombo
                                    con = BackPanel.Controls(n)
                                    ' The column is chosen by the sibling's own lookup field name,
                                    ' and the cell comes from the dropdown's selected row.
                                    con.Value = sender.Columns.Item(Tmbmx.Rows(n).Item("关联表字段")).CellText(sender.SelectedIndex)
                                    ' consel is moved to the filled combo so that myValueChanged's
                                    ' selected-control check passes. Unlike the Else branch, it is
                                    ' not restored, so later loop passes compare against this
                                    ' combo's row.
                                    consel = n
                                    Call myValueChanged(con, e)
                                Case Else
                                    ' Non-combo fields take the looked-up cell text through
                                    ' Recontrol. consel is moved here for the call only, so the
                                    ' formulas that depend on this field run.
                                    Recontrol(n, sender.Columns.Item(Tmbmx.Rows(n).Item("关联表字段")).CellText(sender.SelectedIndex))
                                    Dim oldconsel As Short = consel
                                    consel = n
                                    Call myValueChanged(BackPanel.Controls(n), e)
                                    consel = oldconsel
                            End Select
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ' Any failure ends the loop, so siblings after the failing one are not filled.
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Makes the focused panel control the current one (consel) and updates the save button,
    ''' checkbox grouping and name display for it.
    ''' </summary>
    Private Sub MyGotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim m, i As Int16
            Dim cons As Mycheckbox
            ' Composite controls raise the event from an inner child, so when the sender is not
            ' directly on BackPanel, its parent's index is used instead.
            If sender.Parent.Name = "BackPanel" Then
                m = BackPanel.Controls.IndexOf(sender)
            Else
                m = BackPanel.Controls.IndexOf(sender.Parent)   '判断是否在面板上
            End If

            ' Saving is enabled only for a field with a non-empty lookup field. A DBNull lookup
            ' field leaves both the button and the menu item as they were.
            If IsDBNull(Tmbmx.Rows(m).Item("关联表字段")) = False Then
                If Tmbmx.Rows(m).Item("关联表字段") <> "" Then
                    btnSavedata.Enabled = True
                    保存资料ToolStripMenuItem.Enabled = True
                Else
                    btnSavedata.Enabled = False
                    保存资料ToolStripMenuItem.Enabled = False
                End If
            End If

            consel = m
            ' Checkboxes that share an MT2 value act like a radio group: focusing one clears every
            ' other checkbox with the same MT2.
            If Tmbmx.Rows(consel).Item("M控件类型") = "检查框" Then
                ' The loop runs over the template rows but casts panel controls by the same index,
                ' so the two counts must agree.
                For i = 0 To Tmbmx.Rows.Count - 1
                    If Tmbmx.Rows(i).Item("M控件类型") = "检查框" And Tmbmx.Rows(consel).Item("MT2") = Tmbmx.Rows(i).Item("MT2") And consel <> i Then
                        cons = BackPanel.Controls(i)
                        cons.Checked = False
                    End If
                Next
            End If

            ' An edit box that still shows the default "0.00" is emptied on focus, so typing
            ' replaces the value instead of appending to it.
            If Tmbmx.Rows(consel).Item("M控件类型") = "编辑框" And sender.value = "0.00" Then
                sender.text = ""
            End If

            ' Mycontrol shows the template's display name of the current field.
            Mycontrol.Text = Tmbmx.Rows(consel).Item("控件名称")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Does the same as MyGotFocus on a mouse press, so a click updates consel even when focus does
    ''' not move. It leaves a "0.00" edit box as it is.
    ''' </summary>
    Private Sub MyMouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Dim m, i As Int16
            Dim cons As Mycheckbox

            If sender.Parent.Name = "BackPanel" Then
                m = BackPanel.Controls.IndexOf(sender)
            Else
                m = BackPanel.Controls.IndexOf(sender.Parent)   '判断是否在面板上
            End If

            If IsDBNull(Tmbmx.Rows(m).Item("关联表字段")) = False Then
                If Tmbmx.Rows(m).Item("关联表字段") <> "" Then
                    btnSavedata.Enabled = True
                    保存资料ToolStripMenuItem.Enabled = True
                Else
                    btnSavedata.Enabled = False
                    保存资料ToolStripMenuItem.Enabled = False
                End If
            End If

            consel = m
            If Tmbmx.Rows(consel).Item("M控件类型") = "检查框" Then
                For i = 0 To Tmbmx.Rows.Count - 1
                    If Tmbmx.Rows(i).Item("M控件类型") = "检查框" And Tmbmx.Rows(consel).Item("MT2") = Tmbmx.Rows(i).Item("MT2") And consel <> i Then
                        cons = BackPanel.Controls(i)
                        cons.Checked = False
                    End If
                Next
            End If

            Mycontrol.Text = Tmbmx.Rows(consel).Item("控件名称")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Applies the template formulas after the selected field changes. Each formula entry has the
    ''' form [target]=expression. Suppose the entry is "[Total]=[Price]*[Qty]", Price holds 3 and
    ''' Qty holds 4. The expression becomes 3*4, the script control evaluates it to 12, and
    ''' Recontrol writes "12" into the Total control.
    ''' </summary>
    Private Sub myValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim m, i, n, f As Int16
            Dim con As Mytextbox
            Dim cons As Mylabel
            Dim cond As Mydate
            Dim conm As Mymoney
            Dim cons_ As Myspace
            Dim conc As Mycheckbox
            Dim conj As Mycombo
            Dim cona As Mybarcode
            Dim st As String
            Dim strname As String
            Dim canaddv As Boolean
            Dim cons1 As Mytextbox
            Dim cons2 As Mylabel
            Dim cons3 As Mymoney
            Dim cons4 As Myspace
            Dim cons5 As Mycombo

            If sender.Parent.Name = "BackPanel" Then
                m = BackPanel.Controls.IndexOf(sender)
            Else
                m = BackPanel.Controls.IndexOf(sender.Parent)   '判断是否在面板上
            End If
            ' Formulas run only when the changed control has the same name as the control at
            ' consel. MyRowChange moves consel onto the field it fills so that this check passes.
            If BackPanel.Controls.Item(consel).Name = BackPanel.Controls.Item(m).Name Then
                If IsDBNull(Tpjmb.Rows(0).Item("模板公式")) = False Then
                    ' The whole formula text must contain the selected control's name past its
                    ' first character, or no formula is run.
                    If CStr(Tpjmb.Rows(0).Item("模板公式")).IndexOf(BackPanel.Controls.Item(consel).Name) > 0 Then

                        ' Entries are separated by ";" and empty entries are skipped, so a
                        ' trailing ";" is harmless.
                        For Each strname In Tpjmb.Rows(0).Item("模板公式").Split(New Char() {";"c})
                            If strname <> "" Then
                                canaddv = False
                                ' st is everything after the first "=". For
                                ' "[Total]=[Price]*[Qty]" it is "[Price]*[Qty]".
                                st = strname.Substring(strname.IndexOf("=") + 1, Len(strname) - strname.IndexOf("=") - 1)  '包含参数的字符串
                                For f = 0 To BackPanel.Controls.Count - 1
                                    ' The target name drops the first character and the one just
                                    ' before "=". For "[Total]=..." the "=" is at index 7, so
                                    ' Substring(1, 5) gives "Total".
                                    If BackPanel.Controls.Item(f).Name = strname.Substring(1, strname.IndexOf("=") - 2) Then
                                        For i = 0 To BackPanel.Controls.Count - 1
                                            ' This matches when the expression is a single
                                            ' bracketed name such as "[Price]". That field's value
                                            ' is then copied directly, of any type, without script
                                            ' evaluation.
                                            If st.Substring(1, Len(st) - 2) = BackPanel.Controls.Item(i).Name Then
                                                Select Case Tmbmx.Rows(i).Item("M控件类型")
                                                    Case "编辑框"
                                                        con = BackPanel.Controls(i)
                                                        If IsDBNull(con.Value) = False Then
                                                            Call Recontrol(f, con.Value)
                                                        End If
                                                    Case "标签"
                                                        cons = BackPanel.Controls(i)
                                                        If IsDBNull(cons.Value) = False Then
                                                            Call Recontrol(f, cons.Value)
                                                        End If
                                                    Case "日期"
                                                        cond = BackPanel.Controls(i)
                                                        If IsDBNull(cond.Value) = False Then
                                                            Call Recontrol(f, cond.Value)
                                                        End If
                                                    Case "金额明细"
                                                        conm = BackPanel.Controls(i)
                                                        If IsDBNull(conm.value) = False Then
                                                            Call Recontrol(f, conm.value)
                                                        End If
                                                    Case "间隔框"
                                                        cons_ = BackPanel.Controls(i)
                                                        If IsDBNull(cons_.Value) = False Then
                                                            Call Recontrol(f, cons_.Value)
                                                        End If
                                                    ' A checkbox passes its Boolean Checked state to the
                                                    ' target, not text.
                                                    Case "检查框"
                                                        conc = BackPanel.Controls(i)
                                                        If IsDBNull(conc.Checked) = False Then
                                                            Call Recontrol(f, conc.Checked)
                                                        End If
                                                    ' A combo passes the text shown in its inner
                                                    ' C1Combo, not its bound value.
                                                    Case "下拉框"
                                                        conj = BackPanel.Controls(i)
                                                        If IsDBNull(conj.C1Combo1.Text) = False Then
                                                            Call Recontrol(f, conj.C1Combo1.Text)
                                                        End If
                                                    Case "条形码"
                                                        cona = BackPanel.Controls(i)
                                                        If IsDBNull(cona.Value) = False Then
                                                            Call Recontrol(f, cona.Value)
                                                        End If
                                                End Select
                                                canaddv = True
                                            End If
                                        Next
                                        ' The expression is neither a single field nor one that
                                        ' names an existing control, so it is evaluated as an
                                        ' expression.
                                        If canaddv = False Then
                                            ' Every [name] is replaced case-insensitively, all
                                            ' occurrences. An empty field becomes "0", or "0.00"
                                            ' for money and spacer fields. Date, checkbox and
                                            ' barcode fields are not substituted, so their
                                            ' brackets stay in the expression.
                                            For i = 0 To BackPanel.Controls.Count - 1
                                                Select Case Tmbmx.Rows(i).Item("M控件类型")
                                                    Case "编辑框"
                                                        cons1 = BackPanel.Controls(i)
                                                        If IsDBNull(cons1.Value) Or cons1.Text = "" Then
                                                            st = Replace(st, "[" + BackPanel.Controls(i).Name + "]", "0", 1, -1, CompareMethod.Text)
                                                        Else
                                                            st = Replace(st, "[" + BackPanel.Controls(i).Name + "]", ScriptLiteral(cons1.Value), 1, -1, CompareMethod.Text)
                                                        End If
                                                    Case "标签"
                                                        cons2 = BackPanel.Controls(i)
                                                        If IsDBNull(cons2.Value) Or cons2.Text = "" Then
                                                            st = Replace(st, "[" + BackPanel.Controls(i).Name + "]", "0", 1, -1, CompareMethod.Text)
                                                        Else
                                                            st = Replace(st, "[" + BackPanel.Controls(i).Name + "]", ScriptLiteral(cons2.Value), 1, -1, CompareMethod.Text)
                                                        End If
                                                    Case "金额明细"
                                                        cons3 = BackPanel.Controls(i)
                                                        If IsDBNull(cons3.value) Or cons3.value = "" Then
                                                            st = Replace(st, "[" + BackPanel.Controls(i).Name + "]", "0.00", 1, -1, CompareMethod.Text)
                                                        Else
                                                            st = Replace(st, "[" + BackPanel.Controls(i).Name + "]", ScriptLiteral(cons3.value), 1, -1, CompareMethod.Text)
                                                        End If
                                                    Case "间隔框"
                                                        cons4 = BackPanel.Controls(i)
                                                        If IsDBNull(cons4.Value) Or cons4.Value = "" Then
                                                            st = Replace(st, "[" + BackPanel.Controls(i).Name + "]", "0.00", 1, -1, CompareMethod.Text)
                                                        Else
                                                            st = Replace(st, "[" + BackPanel.Controls(i).Name + "]", ScriptLiteral(cons4.Value), 1, -1, CompareMethod.Text)
                                                        End If
                                                    Case "下拉框"
                                                        cons5 = BackPanel.Controls(i)
                                                        If IsDBNull(cons5.Text) Or cons5.Text = "" Then
                                                            st = Replace(st, "[" + BackPanel.Controls(i).Name + "]", "0", 1, -1, CompareMethod.Text)
                                                        Else
                                                            st = Replace(st, "[" + BackPanel.Controls(i).Name + "]", ScriptLiteral(cons5.Text), 1, -1, CompareMethod.Text)
                                                        End If
                                                End Select
                                            Next
                                            ' The script control evaluates the substituted text,
                                            ' and the result is passed to Recontrol as a string.
                                            Call Recontrol(f, CStr(AxScriptControl1.Eval(st)))
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors whose message is the Chinese runtime text for division by zero or for
            ' overflow are swallowed without a message. Because the exception leaves the loop, any
            ' formulas not yet processed are skipped as well.
            If ex.Message <> "被零除" And ex.Message <> "溢出" Then
                MsgBox(ex.Message)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Turns a field value into script source: numbers stay bare so arithmetic works, and anything
    ''' else becomes a quoted string.
    ''' </summary>
    Private Function ScriptLiteral(ByVal value As Object) As String
        Dim s As String = CStr(value)
        ' Accepts an optional sign, digits with an optional decimal point or a leading-dot
        ' decimal, an optional exponent, and surrounding spaces. "12.50", ".5" and "1e3" stay
        ' bare, while "1,000" is quoted.
        If System.Text.RegularExpressions.Regex.IsMatch(s, "^\s*[-+]?(\d+\.?\d*|\.\d+)([eE][-+]?\d+)?\s*$") Then
            Return s
        End If
        ' Embedded quotes are doubled inside the literal, so the text He said "hi" becomes "He
        ' said ""hi""".
        Return """" & s.Replace("""", """""") & """"
    End Function

End Class
