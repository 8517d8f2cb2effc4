' Stand-in for C1.Win.C1PrintPreview: a preview control for a PrintDocument (on WinForms' PrintPreviewControl) with a
' toolbar, and the toolbar button whose Action FilePrint prints the previewed document. Written for frmPreview.
Imports System.ComponentModel
Imports System.Drawing.Printing

Namespace C1.Win.C1PrintPreview

    Public Enum ToolBarButtonActionEnum
        None = 0
        FilePrint = 1
        GoFirst = 2
        GoPrev = 3
        GoNext = 4
        GoLast = 5
    End Enum

    Public Class C1PrintPreview
        Inherits UserControl
        Implements ISupportInitialize

        Private ReadOnly ppc As New PageView
        Private ReadOnly tb As New ToolStrip
        Private ReadOnly lblPage As New ToolStripLabel
        Private WithEvents doc As PrintDocument
        Private pages, counting As Integer
        Private printing, previewing As Boolean

        ' Mono renders the pages while painting; a message box a page shows repaints the control, which must not
        ' render them again while the first rendering runs.
        Private Class PageView
            Inherits PrintPreviewControl
            Private rendering As Boolean
            Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
                If rendering Then Return
                rendering = True
                Try
                    MyBase.OnPaint(e)
                Finally
                    rendering = False
                End Try
            End Sub
        End Class

        Public Sub New()
            ppc.Dock = DockStyle.Fill
            ppc.AutoZoom = True
            tb.Dock = DockStyle.Top
            tb.GripStyle = ToolStripGripStyle.Hidden
            tb.Items.Add(New C1PreviewToolBarButton With {.Text = "|<", .Action = ToolBarButtonActionEnum.GoFirst})
            tb.Items.Add(New C1PreviewToolBarButton With {.Text = "<", .Action = ToolBarButtonActionEnum.GoPrev})
            tb.Items.Add(lblPage)
            tb.Items.Add(New C1PreviewToolBarButton With {.Text = ">", .Action = ToolBarButtonActionEnum.GoNext})
            tb.Items.Add(New C1PreviewToolBarButton With {.Text = ">|", .Action = ToolBarButtonActionEnum.GoLast})
            tb.Items.Add(New ToolStripSeparator)
            Controls.Add(ppc)
            Controls.Add(tb)
            AddHandler ppc.StartPageChanged, Sub(s, e) ShowPage()
            Size = New Size(400, 300)
        End Sub

        Public Property Document As PrintDocument
            Get
                Return doc
            End Get
            Set(ByVal v As PrintDocument)
                doc = v
                pages = 0
                ppc.Document = v
                ppc.StartPage = 0
                ppc.InvalidatePreview()
                ShowPage()
            End Set
        End Property

        Public ReadOnly Property ToolBar As ToolStrip
            Get
                Return tb
            End Get
        End Property

        Public Property StartPage As Integer
            Get
                Return ppc.StartPage
            End Get
            Set(ByVal v As Integer)
                If pages > 0 Then v = Math.Min(v, pages - 1)
                ppc.StartPage = Math.Max(0, v)
                ShowPage()
            End Set
        End Property

        ' The pages are counted while the preview renders them.
        Private Sub doc_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles doc.BeginPrint
            counting = 0
            previewing = Not printing AndAlso e.PrintAction <> PrintAction.PrintToPrinter
        End Sub

        ' Mono's preview draws every page on a bitmap of the paper as given, portrait: a landscape page gets the paper turned.
        Private Sub doc_QueryPageSettings(ByVal sender As Object, ByVal e As QueryPageSettingsEventArgs) Handles doc.QueryPageSettings
            If Not previewing OrElse Not e.PageSettings.Landscape Then Return
            Dim ps = CType(e.PageSettings.Clone(), PageSettings), sz = ps.PaperSize
            ps.PaperSize = New PaperSize(sz.PaperName, sz.Height, sz.Width)
            ps.Landscape = False
            e.PageSettings = ps
        End Sub

        Private Sub doc_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles doc.PrintPage
            counting += 1
        End Sub

        Private Sub doc_EndPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles doc.EndPrint
            If Not printing AndAlso e.PrintAction <> PrintAction.PrintToPrinter Then
                pages = counting
                If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf ShowPage)) Else ShowPage()
                ' Mono's preview leaves its PreviewPrintController on the document; the caller's Print() must reach the printer.
                If IsHandleCreated Then BeginInvoke(New MethodInvoker(Sub() doc.PrintController = New StandardPrintController))
            End If
        End Sub

        Private Sub ShowPage()
            lblPage.Text = (ppc.StartPage + 1) & " / " & If(pages > 0, pages.ToString(), "?")
        End Sub

        Friend Sub DoAction(ByVal a As ToolBarButtonActionEnum)
            Select Case a
                Case ToolBarButtonActionEnum.FilePrint
                    If doc Is Nothing Then Return
                    printing = True
                    Try
                        doc.Print()
                    Finally
                        printing = False
                    End Try
                Case ToolBarButtonActionEnum.GoFirst : StartPage = 0
                Case ToolBarButtonActionEnum.GoPrev : StartPage -= 1
                Case ToolBarButtonActionEnum.GoNext : StartPage += 1
                Case ToolBarButtonActionEnum.GoLast : StartPage = Math.Max(pages - 1, 0)
            End Select
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ' A toolbar button of C1PrintPreview.ToolBar: its Action is done on the preview holding it, then Click is raised.
    Public Class C1PreviewToolBarButton
        Inherits ToolStripButton

        Public Property Action As ToolBarButtonActionEnum

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            Dim pv As C1PrintPreview = If(Owner Is Nothing, Nothing, TryCast(Owner.Parent, C1PrintPreview))
            If pv IsNot Nothing AndAlso Action <> ToolBarButtonActionEnum.None Then pv.DoAction(Action)
            MyBase.OnClick(e)
        End Sub
    End Class

End Namespace
