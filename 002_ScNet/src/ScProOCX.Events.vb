' Handles drag-and-drop and painting for the control's picture boxes and labels, builds HTML
' report text, and declares the argument classes and delegates for the control's public events. A
' PictureBox dropped on pic_gantt is placed through TBdrop or TBdropI, chosen by gint_GanttDropIn.
' The calendar, Gantt and block picture boxes hand their Paint events to CalRefreshPaint,
' finestraPaint and TbBarStylePaint. The two labels draw their own gradients and text. The report
' functions return HTML pieces to be joined in order: stampaHeader first, then stampaRisorsa and
' stampaBlocco fragments, with each block table opened by type 1, filled with type 2 rows and
' closed by type 0.
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.IO.Path
Imports Microsoft.VisualBasic
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.PowerPacks

Partial Public Class ScProOCX
    Inherits System.Windows.Forms.ContainerControl


#Region "Drag and drop"
    Private Sub pic_main_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles pic_main.DragDrop
    End Sub
    ''' <summary>
    ''' Places a dropped bar on the Gantt area at the pointer position, then asks line_time to
    ''' redraw so it reflects the drop.
    ''' </summary>
    Private Sub pic_gantt_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles pic_gantt.DragDrop
        Dim mypic As PictureBox
        Dim myx, myy As Single

        ' DragEnter only allows an effect when the data holds a PictureBox, so the drop that
        ' reaches here carries one.
        mypic = CType(e.Data.GetData(GetType(PictureBox)), PictureBox)
        'calc pointer position
        myx = pic_gantt.PointToClient(Cursor.Position).X
        myy = pic_gantt.PointToClient(Cursor.Position).Y

        ' gint_GanttDropIn picks the drop routine: 0 uses TBdrop, any other value uses TBdropI;
        ' both get the same picture, point and the "GANTT" target.
        If Me.gint_GanttDropIn = 0 Then
            TBdrop(mypic, myx, myy, "GANTT")
        Else
            TBdropI(mypic, myx, myy, "GANTT")
        End If
        Me.line_time.Invalidate()

    End Sub
    ''' <summary>
    ''' Accepts only drags that carry a PictureBox; any other data gets None, so no DragDrop follows
    ''' and the drop code never sees it.
    ''' </summary>
    Private Sub pic_gantt_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles pic_gantt.DragEnter
        If e.Data.GetDataPresent(GetType(PictureBox)) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
#End Region

    Private Sub pic_blocco_LoadCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles pic_blocco.LoadCompleted
    End Sub
    ''' <summary>
    ''' Drawing goes on the Graphics of this Paint event, using the calendar style currently in
    ''' gint_CalStyle.
    ''' </summary>
    Private Sub pic_calendarioP_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_calendarioP.Paint
        CalRefreshPaint(gint_CalStyle, e)
    End Sub
    Private Sub pic_calendario_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_calendario.Paint
    End Sub
    ''' <summary>
    ''' Gantt drawing is done by finestraPaint on this event's Graphics.
    ''' </summary>
    Private Sub pic_gantt_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_gantt.Paint
        finestraPaint(e)
    End Sub
    Private Sub ShapeContainer1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShapeContainer1.Click
    End Sub
    Private Sub ShapeContainer1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ShapeContainer1.MouseDown
    End Sub
    Private Sub ShapeContainer1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ShapeContainer1.Paint
    End Sub
    ''' <summary>
    ''' pic_blocco is a control array, and GetIndex finds which element is repainting; the same
    ''' index reads MatBlocks, so each array element must share its index with its MatBlocks entry,
    ''' whose IDbar is passed on.
    ''' </summary>
    Private Sub pic_blocco_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_blocco.Paint
        Dim index_control As Short = pic_blocco.GetIndex(sender)
        TbBarStylePaint(index_control, MatBlocks(index_control).IDbar, e)
    End Sub
    Private Sub ScProOCX_TbAfterDrop(ByVal Sender As Object, ByVal e As TbAfterDropEventArgs) Handles Me.TbAfterDrop
    End Sub


    ''' <summary>
    ''' Paints a resource label as two vertical gradients, BackColor to white in the top half and
    ''' white back to BackColor below, so the band is lightest in the middle; then draws the label
    ''' text on top.
    ''' </summary>
    Private Sub lbl_risorse_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lbl_risorse.Paint
        Dim index_control As Short
        Dim myfont As Font
        Dim mybrush As Drawing.SolidBrush
        Dim sfont As SizeF
        Dim myh As Single

        index_control = lbl_risorse.GetIndex(sender)
        ' Both halves are Height / 2 - 1 tall; a 30-pixel label gives rectangle1 at (0, 0, Width,
        ' 14) and rectangle2 at (0, 14, Width, 14).
        Dim rectangle1 As RectangleF = New RectangleF(0, 0, lbl_risorse(index_control).Width, lbl_risorse(index_control).Height / 2 - 1)
        Dim brush1 As New Drawing.Drawing2D.LinearGradientBrush(rectangle1, lbl_risorse(index_control).BackColor, Color.White, Drawing.Drawing2D.LinearGradientMode.Vertical)
        myh = lbl_risorse(index_control).Height / 2 - 1
        Dim rectangle2 As RectangleF = New RectangleF(0, myh, lbl_risorse(index_control).Width, myh)
        Dim brush2 As New Drawing.Drawing2D.LinearGradientBrush(rectangle2, Color.White, lbl_risorse(index_control).BackColor, Drawing.Drawing2D.LinearGradientMode.Vertical)

        brush1.WrapMode = Drawing2D.WrapMode.TileFlipX
        e.Graphics.FillRectangle(brush1, rectangle1)
        brush2.WrapMode = Drawing2D.WrapMode.TileFlipX
        e.Graphics.FillRectangle(brush2, rectangle2)

        myfont = New Font(Me.Font, FontStyle.Regular)
        mybrush = New Drawing.SolidBrush(lbl_risorse(index_control).ForeColor)
        sfont = New SizeF()
        ' The height of "W" in a regular copy of the control's font is used as the line height for
        ' vertical placement, even though the text is drawn with the label's own font.
        sfont = e.Graphics.MeasureString("W", myfont)
        ' The text top sits at half the label height minus 0.65 of the line height; height 30 and
        ' a 16-pixel line give 15 - 10.4 = 4.6.
        myh = lbl_risorse(index_control).Height * 0.5 - sfont.Height * 0.65
        ' Only the measuring font was created here, so only it is disposed; the font taken next
        ' belongs to the label and is not disposed below.
        myfont.Dispose()
        myfont = lbl_risorse(index_control).Font
        ' Text starts at x = 0, so it is left-aligned, with no horizontal centering.
        e.Graphics.DrawString(lbl_risorse(index_control).Text, myfont, mybrush, 0, myh)
        brush1.Dispose()
        brush2.Dispose()
        mybrush.Dispose()
    End Sub
    ''' <summary>
    ''' Paints the lbl_scpro label with a horizontal gradient from BackColor toward white and draws
    ''' its text near the centre.
    ''' </summary>
    Private Sub lbl_scpro_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lbl_scpro.Paint
        Dim sfont As SizeF
        Dim myh, myw As Single
        Dim myfont As Font
        Dim mybrush As Drawing.SolidBrush

        ' The border is cleared on every paint, so a border set elsewhere goes away the next time
        ' the label repaints.
        lbl_scpro.BorderStyle = BorderStyle.None
        ' The gradient spans 1.5 times the label width, so the visible part stops short of white;
        ' a 200-pixel label has a 300-pixel gradient and its right edge is two-thirds of the way
        ' to white.
        Dim rectangle1 As RectangleF = New RectangleF(0, 0, lbl_scpro.Width * 1.5, lbl_scpro.Height)
        Dim brush1 As New Drawing.Drawing2D.LinearGradientBrush(rectangle1, lbl_scpro.BackColor, Color.White, Drawing.Drawing2D.LinearGradientMode.Horizontal)
        brush1.WrapMode = Drawing2D.WrapMode.TileFlipX
        e.Graphics.FillRectangle(brush1, rectangle1)
        myfont = lbl_scpro.Font
        mybrush = New Drawing.SolidBrush(lbl_scpro.ForeColor)

        sfont = New SizeF
        sfont = e.Graphics.MeasureString(lbl_scpro.Text, myfont)
        ' Centering uses 0.65 of the text size instead of 0.5, which moves the text a little up
        ' and left; a 200x30 label with 90x16 text gives myw = 100 - 58.5 = 41.5 and myh = 15 -
        ' 10.4 = 4.6.
        myh = lbl_scpro.Height * 0.5 - sfont.Height * 0.65
        myw = lbl_scpro.Width * 0.5 - sfont.Width * 0.65
        e.Graphics.DrawString(lbl_scpro.Text, myfont, mybrush, myw, myh)
        brush1.Dispose()
        mybrush.Dispose()
    End Sub
    Private Sub pic_risorse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_risorse.Click
    End Sub
    Private Sub pic_blocco_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles pic_blocco.DragDrop
    End Sub
    Private Sub pic_gantt_ImeModeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_gantt.ImeModeChanged
    End Sub

    ''' <summary>
    ''' Builds the start of an HTML page: head with the title, the style classes the other report
    ''' functions use, an opened BODY, a table with the query text and a centered title table; BODY
    ''' and HTML are left open for the caller to close.
    ''' </summary>
    Private Function stampaHeader(ByRef mytitle As String, ByRef myquery As String) As String
        'inserire il codice per stampare l'header del file html------------------------------
        Dim mycap As String = System.Environment.NewLine
        Dim myhtml As String
        Dim mystring As String

        myhtml = "<HTML>" & mycap
        myhtml = myhtml & "<HEAD>" & mycap
        myhtml = myhtml & "<META HTTP-EQUIV=Content-Type CONTENT=text/html; charset=windows-1252>" & mycap
        myhtml = myhtml & "<META NAME=Generator CONTENT=MYHTML>" & mycap
        myhtml = myhtml & "<TITLE>" & mytitle & "</TITLE>" & mycap
        myhtml = myhtml & "</HEAD>" & mycap
        'creato stile------------------------------------------------------------
        myhtml = myhtml & "<STYLE type=text/css>" & mycap
        myhtml = myhtml & "<!--" & mycap
        myhtml = myhtml & "    .ft0{font-size:12px;font-family:Arial;color:black;}" & mycap
        myhtml = myhtml & "    .ft1{font-size:14px;font-family:Arial;color:navy;}" & mycap
        myhtml = myhtml & "    .ft2{font-size:20px;font-family:Arial;color:navy;}" & mycap
        myhtml = myhtml & "    .ft3{font-size:28px;font-family:Arial;color:navy;}" & mycap
        myhtml = myhtml & "    .ft4{font-size:12px;font-family:Arial;color:red;}" & mycap
        myhtml = myhtml & "-->" & mycap
        myhtml = myhtml & "</STYLE>" & mycap
        myhtml = myhtml & "<BODY>" & mycap
        'fine stile--------------------------------------------------------
        'creato header--------------------------------------------------
        myhtml = myhtml & "<!-- Header -->" & mycap
        ' Every report table is 630 pixels wide and centered, so header, title, resource and block
        ' tables line up.
        myhtml = myhtml & "<TABLE cellSpacing=1 cellPadding=4 width=630 border=0 ALIGN=CENTER class=ft0>" & mycap
        myhtml = myhtml & "  <TBODY>" & mycap
        myhtml = myhtml & "  <TR>" & mycap
        myhtml = myhtml & "    <TD vAlign=top><span class=ft0>Query:" & myquery & "</span> </TD>" & mycap
        myhtml = myhtml & "  </TR>" & mycap
        myhtml = myhtml & "</TBODY>" & mycap
        myhtml = myhtml & "</TABLE>" & mycap
        myhtml = myhtml & "<!-- end Header -->" & mycap
        'fine header-------------------------------------------------------------

        'creato title----------------------------------------------------------------------------
        myhtml = myhtml & "<!-- Title -->" & mycap
        myhtml = myhtml & "<TABLE cellSpacing=1 cellPadding=4 width=630 border=0 ALIGN=CENTER>" & mycap
        myhtml = myhtml & "  <TBODY>" & mycap
        myhtml = myhtml & "  <TR>" & mycap
        myhtml = myhtml & "    <TD align=center vAlign=top><span class=ft3><B><BR>" & mytitle & "</B></span></TD>" & mycap
        myhtml = myhtml & "  </TR>" & mycap
        myhtml = myhtml & "</TBODY>" & mycap
        myhtml = myhtml & "</TABLE>" & mycap
        myhtml = myhtml & "<!-- end Title -->" & mycap
        mystring = myhtml
        'fine title--------------------------------------------------------------
        Return mystring
    End Function
    ''' <summary>
    ''' Returns a complete, self-closed table with the resource name in bold ft2 after a line break,
    ''' so it can go between block tables without breaking their nesting.
    ''' </summary>
    Private Function stampaRisorsa(ByRef myres As String) As String
        Dim mycap As String = System.Environment.NewLine
        Dim myhtml As String
        Dim mystring As String


        myhtml = "<!-- Resource -->" & mycap
        myhtml = myhtml & "<TABLE cellSpacing=1 cellPadding=4 width=630 border=0 ALIGN=CENTER>" & mycap
        myhtml = myhtml & "<TBODY>" & mycap
        myhtml = myhtml & "<TR>" & mycap
        myhtml = myhtml & "<TD align=left vAlign=top><span class=ft2><B><BR>" & mycap
        myhtml = myhtml & myres & "</B></span>" & mycap
        myhtml = myhtml & "</TD>" & mycap
        myhtml = myhtml & "</TR>" & mycap
        myhtml = myhtml & "</TBODY>" & mycap
        myhtml = myhtml & "</TABLE>" & mycap
        myhtml = myhtml & "<!-- end Resource -->" & mycap
        mystring = myhtml
        Return mystring
    End Function
    ''' <summary>
    ''' mytype selects the fragment: 1 opens the block table with its heading row, 2 adds one row
    ''' from column myblock of Mymat_2D, 0 closes the table; any other value returns an empty
    ''' string. Mymat_2D is read late-bound as (row, column), using row 1 for type, 5 for
    ''' description, 6 for start, 7 for end and 8 for duration.
    ''' </summary>
    Private Function stampaBlocco(ByRef Mymat_2D As Object, ByRef myblock As Short, ByRef mytype As Short) As String
        Dim mycap As String = System.Environment.NewLine
        Dim myhtml As String
        Dim mystring As String
        myhtml = ""

        If mytype = 1 Then
            'creato table---------------------------------------------------------------------
            myhtml = "<!-- Blocks -->" & mycap
            myhtml = myhtml & "<TABLE cellSpacing=1 cellPadding=4 width=630 align=center border=1 bgcolor=lightblue class=ft0>" & mycap
            myhtml = myhtml & "<TBODY>" & mycap
            myhtml = myhtml & "<TR>" & mycap
            myhtml = myhtml & "<TD vAlign=top width=5%><B><span class=ft1>Type</span></B></TD>" & mycap
            myhtml = myhtml & "<TD vAlign=top width=45%><B><span class=ft1>Description</span></B></TD>" & mycap
            myhtml = myhtml & "<TD vAlign=top width=20%><B><span class=ft1>Start</span></B></TD>" & mycap
            myhtml = myhtml & "<TD vAlign=top width=20%><B><span class=ft1>End</span></B></TD>" & mycap
            myhtml = myhtml & "<TD vAlign=top width=10%><B><span class=ft1>Duration</span></B></TD>" & mycap
            myhtml = myhtml & "</TR>" & mycap
        End If

        If mytype = 2 Then
            '  stampa del contenuto delle dimensioni di blocco
            If Mymat_2D(1, myblock).ToString = "TB" Then
                myhtml = myhtml & "<TR bgcolor=white>" & mycap
                myhtml = myhtml & "<TD vAlign=top width=5%><B><span class=ft0>" & Mymat_2D(1, myblock).ToString & "</span></B></TD>" & mycap
                myhtml = myhtml & "<TD vAlign=top width=45%><B><span class=ft0>" & Mymat_2D(5, myblock).ToString & "</span></B></TD>" & mycap
                ' The last three characters of the start and end text are cut off, so a
                ' 19-character value shows its first 16; that text must be at least 3 characters
                ' long, or Left gets a negative length and throws.
                myhtml = myhtml & "<TD vAlign=top width=20%><B><span class=ft0>" & VB.Left(Mymat_2D(6, myblock).ToString, Len(Mymat_2D(6, myblock).ToString) - 3) & "</span></B></TD>" & mycap
                myhtml = myhtml & "<TD vAlign=top width=20%><B><span class=ft0>" & VB.Left(Mymat_2D(7, myblock).ToString, Len(Mymat_2D(7, myblock).ToString.ToString) - 3) & "</span></B></TD>" & mycap
                myhtml = myhtml & "<TD vAlign=top Align=right width=10%><B><span class=ft0>" & Mymat_2D(8, myblock).ToString & "</span></B></TD>" & mycap
                myhtml = myhtml & "</TR>" & mycap
            Else
                myhtml = myhtml & "<TR bgcolor=white>" & mycap
                myhtml = myhtml & "<TD vAlign=top width=5%><B><span class=ft4>" & Mymat_2D(1, myblock).ToString & "</span></B></TD>" & mycap
                myhtml = myhtml & "<TD vAlign=top width=45%><B><span class=ft4>" & Mymat_2D(5, myblock).ToString & "</span></B></TD>" & mycap
                myhtml = myhtml & "<TD vAlign=top width=20%><B><span class=ft4>" & VB.Left(Mymat_2D(6, myblock).ToString, Len(Mymat_2D(6, myblock).ToString) - 3) & "</span></B></TD>" & mycap
                myhtml = myhtml & "<TD vAlign=top width=20%><B><span class=ft4>" & VB.Left(Mymat_2D(7, myblock).ToString, Len(Mymat_2D(7, myblock).ToString) - 3) & "</span></B></TD>" & mycap
                myhtml = myhtml & "<TD vAlign=top Align=right width=10%><B><span class=ft4>" & Mymat_2D(8, myblock).ToString & "</span></B></TD>" & mycap
                myhtml = myhtml & "</TR>" & mycap
            End If
        End If

        ' Closes the tbody and table opened by type 1; the three tests are separate, so each call
        ' adds exactly one fragment for a valid type.
        If mytype = 0 Then
            'chiusura dimensione--------------------------------------------------------
            myhtml = myhtml & "</TBODY>" & mycap
            myhtml = myhtml & "</TABLE>" & mycap
            myhtml = myhtml & "<!-- end Blocks -->" & mycap
        End If
        mystring = myhtml
        Return mystring
    End Function

#Region "Eventi Class"
    ''' <summary>
    ''' Each args class below gets a COM ProgID through ProgIdAttribute and keeps its data in public
    ''' fields. The ByRef constructor parameters are only copied into those fields, so a handler
    ''' that changes a field does not change the variable the caller passed in.
    ''' </summary>
    <System.Runtime.InteropServices.ProgIdAttribute("LinkClickEventArgs_NET.LinkClickEventArgs")> Public NotInheritable Class LinkClickEventArgs
        Inherits System.EventArgs
        Public Index As Short
        Public IndexSource As Short
        Public IndexTarget As Short
        ''' <summary>
        ''' Index, IndexSource and IndexTarget are stored as given, with no range check.
        ''' </summary>
        Public Sub New(ByRef Index As Short, ByRef IndexSource As Short, ByRef IndexTarget As Short)
            MyBase.New()
            Me.Index = Index
            Me.IndexSource = IndexSource
            Me.IndexTarget = IndexTarget
        End Sub
    End Class
    <System.Runtime.InteropServices.ProgIdAttribute("LinkDblClickEventArgs_NET.LinkDblClickEventArgs")> Public NotInheritable Class LinkDblClickEventArgs
        Inherits System.EventArgs
        Public Index As Short
        Public IndexSource As Short
        Public IndexTarget As Short
        Public Sub New(ByRef Index As Short, ByRef IndexSource As Short, ByRef IndexTarget As Short)
            MyBase.New()
            Me.Index = Index
            Me.IndexSource = IndexSource
            Me.IndexTarget = IndexTarget
        End Sub
    End Class
    <System.Runtime.InteropServices.ProgIdAttribute("NwClickEventArgs_NET.NwClickEventArgs")> Public NotInheritable Class NwClickEventArgs
        Inherits System.EventArgs
        Public Index As Short
        ''' <summary>
        ''' Button holds the mouse button value as a Short, the same way as in the other click args
        ''' classes.
        ''' </summary>
        Public Button As Short
        Public Sub New(ByRef Index As Short, ByRef Button As Short)
            MyBase.New()
            Me.Index = Index
            Me.Button = Button
        End Sub
    End Class
    <System.Runtime.InteropServices.ProgIdAttribute("NwDblClickEventArgs_NET.NwDblClickEventArgs")> Public NotInheritable Class NwDblClickEventArgs
        Inherits System.EventArgs
        Public Index As Short
        Public Sub New(ByRef Index As Short)
            MyBase.New()
            Me.Index = Index
        End Sub
    End Class
    <System.Runtime.InteropServices.ProgIdAttribute("ResClickEventArgs_NET.ResClickEventArgs")> Public NotInheritable Class ResClickEventArgs
        Inherits System.EventArgs
        Public Index As Short
        Public Button As Short
        Public Sub New(ByRef Index As Short, ByRef Button As Short)
            MyBase.New()
            Me.Index = Index
            Me.Button = Button
        End Sub
    End Class
    <System.Runtime.InteropServices.ProgIdAttribute("ResDblClickEventArgs_NET.ResDblClickEventArgs")> Public NotInheritable Class ResDblClickEventArgs
        Inherits System.EventArgs
        Public Index As Short
        Public Sub New(ByRef Index As Short)
            MyBase.New()
            Me.Index = Index
        End Sub
    End Class
    <System.Runtime.InteropServices.ProgIdAttribute("CalDblClickEventArgs_NET.CalDblClickEventArgs")> Public NotInheritable Class CalDblClickEventArgs
        Inherits System.EventArgs
        ''' <summary>
        ''' CurDate is the only data carried by a calendar double-click.
        ''' </summary>
        Public CurDate As Date
        Public Sub New(ByRef CurDate As Date)
            MyBase.New()
            Me.CurDate = CurDate
        End Sub
    End Class
    <System.Runtime.InteropServices.ProgIdAttribute("CalClickEventArgs_NET.CalClickEventArgs")> Public NotInheritable Class CalClickEventArgs
        Inherits System.EventArgs
        Public CurDate As Date
        Public Button As Short
        Public Sub New(ByRef CurDate As Date, ByRef Button As Short)
            MyBase.New()
            Me.CurDate = CurDate
            Me.Button = Button
        End Sub
    End Class
    <System.Runtime.InteropServices.ProgIdAttribute("GanttDblClickEventArgs_NET.GanttDblClickEventArgs")> Public NotInheritable Class GanttDblClickEventArgs
        Inherits System.EventArgs
        Public CurDate As Date
        Public Sub New(ByRef CurDate As Date)
            MyBase.New()
            Me.CurDate = CurDate
        End Sub
    End Class
    <System.Runtime.InteropServices.ProgIdAttribute("GanttClickEventArgs_NET.GanttClickEventArgs")> Public NotInheritable Class GanttClickEventArgs
        Inherits System.EventArgs
        Public CurDate As Date
        Public Button As Short
        Public Sub New(ByRef CurDate As Date, ByRef Button As Short)
            MyBase.New()
            Me.CurDate = CurDate
            Me.Button = Button
        End Sub
    End Class
    <System.Runtime.InteropServices.ProgIdAttribute("TbAfterDropEventArgs_NET.TbAfterDropEventArgs")> Public NotInheritable Class TbAfterDropEventArgs
        Inherits System.EventArgs
        Public Index As Short
        Public Sub New(ByRef Index As Short)
            MyBase.New()
            Me.Index = Index
        End Sub
    End Class
    ''' <summary>
    ''' Abort is a writable field, so a handler can set it; the raising code sees that only by
    ''' reading e.Abort back after the event returns.
    ''' </summary>
    <System.Runtime.InteropServices.ProgIdAttribute("TbBeforeDropEventArgs_NET.TbBeforeDropEventArgs")> Public NotInheritable Class TbBeforeDropEventArgs
        Inherits System.EventArgs
        Public Index As Short
        Public Abort As Boolean
        Public Sub New(ByRef Index As Short, ByRef Abort As Boolean)
            MyBase.New()
            Me.Index = Index
            Me.Abort = Abort
        End Sub
    End Class
    ''' <summary>
    ''' Same shape as TbBeforeDropEventArgs: an index plus a writable Abort flag that handlers can
    ''' set.
    ''' </summary>
    <System.Runtime.InteropServices.ProgIdAttribute("TbBeforeDragEventArgs_NET.TbBeforeDragEventArgs")> Public NotInheritable Class TbBeforeDragEventArgs
        Inherits System.EventArgs
        Public Index As Short
        Public Abort As Boolean
        Public Sub New(ByRef Index As Short, ByRef Abort As Boolean)
            MyBase.New()
            Me.Index = Index
            Me.Abort = Abort
        End Sub
    End Class
    <System.Runtime.InteropServices.ProgIdAttribute("TbClickEventArgs_NET.TbClickEventArgs")> Public NotInheritable Class TbClickEventArgs
        Inherits System.EventArgs
        Public Index As Short
        Public Button As Short
        Public Sub New(ByRef Index As Short, ByRef Button As Short)
            MyBase.New()
            Me.Index = Index
            Me.Button = Button
        End Sub
    End Class
    <System.Runtime.InteropServices.ProgIdAttribute("TbDblClickEventArgs_NET.TbDblClickEventArgs")> Public NotInheritable Class TbDblClickEventArgs
        Inherits System.EventArgs
        Public Index As Short
        Public Sub New(ByRef Index As Short)
            MyBase.New()
            Me.Index = Index
        End Sub
    End Class
#End Region

#Region "Delegati eventi"
    ''' <summary>
    ''' Handler signatures for the control's events; delegates with no parameters pass no sender or
    ''' data, so their handlers must read the control's state themselves.
    ''' </summary>
    Public Delegate Sub LinkDblClickEventHandler(ByVal Sender As Object, ByVal e As LinkDblClickEventArgs)
    Public Delegate Sub LinkClickEventHandler(ByVal Sender As Object, ByVal e As LinkClickEventArgs)
    Public Delegate Sub NwDblClickEventHandler(ByVal Sender As Object, ByVal e As NwDblClickEventArgs)
    Public Delegate Sub NwClickEventHandler(ByVal Sender As Object, ByVal e As NwClickEventArgs)
    Public Delegate Sub NwBackcolorChangeEventHandler()
    Public Delegate Sub NwModeChangeEventHandler()
    Public Delegate Sub ResClickEventHandler(ByVal Sender As Object, ByVal e As ResClickEventArgs)
    Public Delegate Sub ResDblClickEventHandler(ByVal Sender As Object, ByVal e As ResDblClickEventArgs)
    Public Delegate Sub ResBackcolorChangeEventHandler()
    Public Delegate Sub ResAlignmentChangeEventHandler()
    Public Delegate Sub ResForecolorChangeEventHandler()
    Public Delegate Sub ResFontChangeEventHandler()
    Public Delegate Sub ResHeightChangeEventHandler()
    Public Delegate Sub ResWidthChangeEventHandler()
    Public Delegate Sub CalDblClickEventHandler(ByVal Sender As Object, ByVal e As CalDblClickEventArgs)
    Public Delegate Sub CalClickEventHandler(ByVal Sender As Object, ByVal e As CalClickEventArgs)
    Public Delegate Sub CalForecolorChangeEventHandler()
    Public Delegate Sub CalBackcolorChangeEventHandler()
    Public Delegate Sub CalStyleChangeEventHandler()
    Public Delegate Sub CalFontChangeEventHandler()
    Public Delegate Sub SchUrgencyChangeEventHandler()
    Public Delegate Sub SchSetupChangeEventHandler()
    Public Delegate Sub SchLevelChangeEventHandler()
    Public Delegate Sub SchBookChangeEventHandler()
    Public Delegate Sub SchEndChangeEventHandler()
    Public Delegate Sub GanttDblClickEventHandler(ByVal Sender As Object, ByVal e As GanttDblClickEventArgs)
    Public Delegate Sub GanttClickEventHandler(ByVal Sender As Object, ByVal e As GanttClickEventArgs)
    Public Delegate Sub GanttBackcolorChangeEventHandler()
    Public Delegate Sub GanttOcxBackcolorChangeEventHandler()
    Public Delegate Sub GanttModeChangeEventHandler()
    Public Delegate Sub GanttTimeLineChangeEventHandler()
    Public Delegate Sub GanttIniChangeEventHandler()
    Public Delegate Sub GanttPanelChangeEventHandler()
    Public Delegate Sub GanttDropModeChangeEventHandler()
    Public Delegate Sub GanttWinChangeEventHandler()
    Public Delegate Sub GanttDayLineChangeEventHandler()
    Public Delegate Sub GanttDayLineColorChangeEventHandler()
    Public Delegate Sub GanttZoomChangeEventHandler()
    Public Delegate Sub GanttGradChangeEventHandler()
    Public Delegate Sub GanttMultiChangeEventHandler()
    Public Delegate Sub GanttBalanceChangeEventHandler()
    Public Delegate Sub GanttLockChangeEventHandler()
    Public Delegate Sub GanttTbLimitChangeEventHandler()
    Public Delegate Sub GanttScrollModeChangeEventHandler()
    Public Delegate Sub GanttNoSymbolChangeEventHandler()
    Public Delegate Sub GanttLinkChangeEventHandler()
    Public Delegate Sub GanttDropInChangeEventHandler()
    Public Delegate Sub GanttToolTipChangeEventHandler()
    Public Delegate Sub TbBeforeDropEventHandler(ByVal Sender As Object, ByVal e As TbBeforeDropEventArgs)
    Public Delegate Sub TbBeforeDragEventHandler(ByVal Sender As Object, ByVal e As TbBeforeDragEventArgs)
    Public Delegate Sub TbAfterDropEventHandler(ByVal Sender As Object, ByVal e As TbAfterDropEventArgs)
    Public Delegate Sub TbClickEventHandler(ByVal Sender As Object, ByVal e As TbClickEventArgs)
    Public Delegate Sub TbDblClickEventHandler(ByVal Sender As Object, ByVal e As TbDblClickEventArgs)
    Public Delegate Sub ToolTipTitleChangeEventHandler()
    Public Delegate Sub ToolTipUserChangeEventHandler()
    Public Delegate Sub ToolTipBeforeChangeEventHandler()
    Public Delegate Sub ToolTipStartChangeEventHandler()
    Public Delegate Sub ToolTipEndChangeEventHandler()
    Public Delegate Sub ToolTipDurChangeEventHandler()
    Public Delegate Sub ToolTipDescChangeEventHandler()
    Public Delegate Sub ToolTipAfterChangeEventHandler()

    ''' <summary>
    ''' The open and save click events carry plain EventArgs, with no extra data.
    ''' </summary>
    Public Delegate Sub GanttOpenClickEventHandler(ByVal Sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub GanttSaveClickEventHandler(ByVal Sender As Object, ByVal e As System.EventArgs)
#End Region

End Class
