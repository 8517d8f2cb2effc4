' Resets or fills one dynamically built input control on the form's BackPanel, choosing how by the
' control-type name stored in the matching Tmbmx row. Both methods use the same index i for
' Tmbmx.Rows and BackPanel.Controls, so the row order must match the order of controls in the
' panel. A mismatch causes a failed CType cast. Any exception is caught, shown in a message box,
' and the method then returns without touching the control further.
Partial Public Class frmnote
    Inherits System.Windows.Forms.Form

    Private Sub Clearcontrol(ByVal i As Short)
        Try
            ' The column M控件类型 picks the concrete control class to cast to. A type name not listed
            ' here leaves the control unchanged.
            Select Case Tmbmx.Rows(i)("M控件类型")
                Case "编辑框"
                    Dim gsbianjikz As Mytextbox = CType(BackPanel.Controls(i), Mytextbox)
                    ' When MT1 is "文本" the field is cleared to an empty string; any other MT1
                    ' value resets it to "0.00".
                    If Tmbmx.Rows(i)("MT1") = "文本" Then
                        gsbianjikz.Value = ""
                    Else
                        gsbianjikz.Value = "0.00"
                    End If
                Case "标签"
                    Dim gsbianjikz As Mylabel = CType(BackPanel.Controls(i), Mylabel)
                    If Tmbmx.Rows(i)("MT1") = "文本" Then
                        gsbianjikz.Value = ""
                    Else
                        gsbianjikz.Value = "0.00"
                    End If
                Case "日期"
                    Dim gsbianjikz As Mydate = CType(BackPanel.Controls(i), Mydate)
                    ' When MC4 is True, the date is first set to DBNull and then to today.
                    ' Otherwise the date is cleared to an empty string.
                    If Tmbmx.Rows(i)("MC4") = True Then
                        gsbianjikz.C1DateEdit1.Value = DBNull.Value
                        gsbianjikz.C1DateEdit1.Value = Date.Today
                    Else
                        gsbianjikz.Value = ""
                    End If
                Case "金额明细"
                    Dim gsbianjikz As Mymoney = CType(BackPanel.Controls(i), Mymoney)
                    gsbianjikz.value = "0.00"
                Case "间隔框"
                    Dim gsbianjikz As Myspace = CType(BackPanel.Controls(i), Myspace)
                    gsbianjikz.Value = ""
                Case "检查框"
                    Dim gsbianjikz As Mycheckbox = CType(BackPanel.Controls(i), Mycheckbox)
                    gsbianjikz.Checked = False
                Case "下拉框"
                    Dim gsbianjikz As Mycombo = CType(BackPanel.Controls(i), Mycombo)
                    ' Clears the combo's own Text, its inner C1Combo1 and its inner Mytextbox1 so
                    ' that no copy of the old value remains.
                    gsbianjikz.Text = ""
                    gsbianjikz.C1Combo1.Text = ""
                    gsbianjikz.Mytextbox1.Text = ""
                Case "条形码"
                    Dim gsbianjikz As Mybarcode = CType(BackPanel.Controls(i), Mybarcode)
                    gsbianjikz.Value = ""
            End Select
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the string v into control i, formatting it by control type.
    ''' </summary>
    Private Sub Recontrol(ByVal i As Short, ByVal v As String)
        Try
            Select Case Tmbmx.Rows(i)("M控件类型")
                Case "编辑框"
                    Dim gsbianjikz As Mytextbox = CType(BackPanel.Controls(i), Mytextbox)
                    gsbianjikz.Value = v
                Case "标签"
                    Dim gsbianjikz As Mylabel = CType(BackPanel.Controls(i), Mylabel)
                    gsbianjikz.Value = v
                Case "日期"
                    Dim gsbianjikz As Mydate = CType(BackPanel.Controls(i), Mydate)
                    gsbianjikz.Value = v
                Case "金额明细"
                    Dim gsbianjikz As Mymoney = CType(BackPanel.Controls(i), Mymoney)
                    ' An empty v leaves the amount unchanged. Otherwise CDbl parses v, so "1234.5"
                    ' becomes "1234.50". A non-numeric v throws and reaches the message box.
                    If v <> "" Then
                        gsbianjikz.value = Format(CDbl(v), "##########0.00")
                    End If
                Case "间隔框"
                    Dim gsbianjikz As Myspace = CType(BackPanel.Controls(i), Myspace)
                    ' When MT1 is "编码", v is stored as given. Otherwise a non-empty v is formatted
                    ' like an amount.
                    If Tmbmx.Rows(i)("MT1") = "编码" Then
                        gsbianjikz.Value = v
                    ElseIf v <> "" Then
                        gsbianjikz.Value = Format(CDbl(v), "##########0.00")
                    End If
                Case "检查框"
                    Dim gsbianjikz As Mycheckbox = CType(BackPanel.Controls(i), Mycheckbox)
                    ' CBool needs text such as "True", "False" or a number. An empty v throws and
                    ' is reported by the Catch.
                    gsbianjikz.Checked = CBool(v)
                Case "下拉框"
                    Dim gsbianjikz As Mycombo = CType(BackPanel.Controls(i), Mycombo)

                    gsbianjikz.Text = v
                    gsbianjikz.Mytextbox1.Text = v
                    gsbianjikz.C1Combo1.Text = v
                    ' After the three text fields are set to v, the combo's drop-down is closed.
                    gsbianjikz.C1Combo1.CloseCombo()
                Case "条形码"
                    Dim gsbianjikz As Mybarcode = CType(BackPanel.Controls(i), Mybarcode)
                    gsbianjikz.Value = v
            End Select
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
