' Stand-in for the vendor's Excel template report control (VBReport.XlsReportCtrl.XlsReportCtrl),
' with only the members ORCA_Syohosen calls. It fills the .xls template for real with NPOI (HSSF):
' Page.Begin copies the named template sheet as the page; Cell writes to that page; Canvas.Shape
' draws an oval mark and Canvas.Draw places a picture, both at the cell's top-left corner plus an
' offset, in millimetres. Preview and printer are devices and are not rebuilt: Out.PreView and
' Out.DoPrint both write the filled workbook as "<caption or document name>.xls" into TempPath, or
' into the exe's folder when TempPath is empty (an earlier file of that name is replaced).
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Namespace XlsReportCtrl

    Public Enum xlCtrlMode
        xlPrintMode = 1
    End Enum

    Public Enum xlShapeType
        msoShapeVerticalScroll = 101
    End Enum

    Public Enum xlPageCenter
        xlPageCenterHorizontal = 1
    End Enum

    Public Enum xlViewZoom
        xlZoomWidth = 1
    End Enum

    Public Class XlsReportCtrl
        Inherits UserControl

        Friend wbBook As HSSFWorkbook
        Friend intTemplates As Integer
        Friend shtPage As ISheet
        Friend drwPage As HSSFPatriarch

        Public Property FileName As String = ""
        Public Property TempPath As String = ""
        Public Property CtrlMode As xlCtrlMode = xlCtrlMode.xlPrintMode

        Private ReadOnly objStart As New XlsStart(Me)
        Private ReadOnly objPage As New XlsPage(Me)
        Private ReadOnly objOption As New XlsOption()
        Private ReadOnly objOut As New XlsOut(Me)

        <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property Start As XlsStart
            Get
                Return objStart
            End Get
        End Property

        <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property Page As XlsPage
            Get
                Return objPage
            End Get
        End Property

        <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property [Option] As XlsOption
            Get
                Return objOption
            End Get
        End Property

        <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property Out As XlsOut
            Get
                Return objOut
            End Get
        End Property

        ' The cell strAddr ("T42"), moved intX columns right and intY rows down, on the current page.
        Public Function Cell(ByVal strAddr As String, Optional ByVal intX As Integer = 0, Optional ByVal intY As Integer = 0) As XlsCell
            If shtPage Is Nothing Then Throw New InvalidOperationException("Page.Begin has not been called.")
            Dim cr As New CellReference(strAddr)
            Return New XlsCell(Me, cr.Row + intY, cr.Col + intX)
        End Function

        Friend Shared Function LocalPath(ByVal strPath As String) As String
            Return strPath.Replace("\"c, Path.DirectorySeparatorChar)
        End Function
    End Class

    Public Class XlsStart
        Private ReadOnly ctl As XlsReportCtrl
        Friend Sub New(ByVal c As XlsReportCtrl)
            ctl = c
        End Sub

        ' Opens the template FileName; its sheets serve as templates for the pages.
        Public Sub File()
            Using fs As New FileStream(XlsReportCtrl.LocalPath(ctl.FileName), FileMode.Open, FileAccess.Read)
                ctl.wbBook = New HSSFWorkbook(fs)
            End Using
            ctl.intTemplates = ctl.wbBook.NumberOfSheets
            ctl.shtPage = Nothing
            ctl.Page.Attr.Center = 0
        End Sub
    End Class

    Public Class XlsPage
        Private ReadOnly ctl As XlsReportCtrl
        Public ReadOnly Property Attr As New XlsPageAttr()
        Friend Sub New(ByVal c As XlsReportCtrl)
            ctl = c
        End Sub

        ' Starts a page as a copy of the template sheet strSheet, named strPage.
        Public Sub Begin(ByVal strSheet As String, ByVal strPage As String)
            Dim intIndex As Integer = ctl.wbBook.GetSheetIndex(strSheet)
            If intIndex < 0 OrElse intIndex >= ctl.intTemplates Then Throw New ArgumentException("No template sheet " & strSheet)
            ctl.shtPage = ctl.wbBook.CloneSheet(intIndex)
            If ctl.wbBook.GetSheetIndex(strPage) < 0 Then
                ctl.wbBook.SetSheetName(ctl.wbBook.GetSheetIndex(ctl.shtPage), strPage)
            End If
            ctl.drwPage = ctl.shtPage.CreateDrawingPatriarch()
        End Sub

        Public Sub [End]()
            ctl.shtPage = Nothing
        End Sub
    End Class

    Public Class XlsPageAttr
        Public Property Center As xlPageCenter
    End Class

    Public Class XlsCell
        Private ReadOnly ctl As XlsReportCtrl
        Private ReadOnly intRow As Integer
        Private ReadOnly intCol As Integer
        Friend Sub New(ByVal c As XlsReportCtrl, ByVal r As Integer, ByVal col As Integer)
            ctl = c
            intRow = r
            intCol = col
        End Sub

        Public WriteOnly Property Value As Object
            Set(ByVal v As Object)
                Dim rw As IRow = If(ctl.shtPage.GetRow(intRow), ctl.shtPage.CreateRow(intRow))
                Dim ce As ICell = If(rw.GetCell(intCol), rw.CreateCell(intCol))
                If v Is Nothing Then
                    ce.SetCellValue(CStr(Nothing))
                ElseIf TypeOf v Is String OrElse Not IsNumeric(v) Then
                    ce.SetCellValue(v.ToString())
                Else
                    ce.SetCellValue(CDbl(v))
                End If
            End Set
        End Property

        Public ReadOnly Property Canvas As XlsCanvas
            Get
                Return New XlsCanvas(ctl, intRow, intCol)
            End Get
        End Property
    End Class

    Public Class XlsCanvas
        Private ReadOnly ctl As XlsReportCtrl
        Private ReadOnly intRow As Integer
        Private ReadOnly intCol As Integer
        Friend Sub New(ByVal c As XlsReportCtrl, ByVal r As Integer, ByVal col As Integer)
            ctl = c
            intRow = r
            intCol = col
        End Sub

        ' A plain oval mark, sngX/sngY mm from the cell's corner, sngW x sngH mm.
        Public Sub Shape(ByVal sngX As Single, ByVal sngY As Single, ByVal sngW As Single, ByVal sngH As Single, ByVal intType As xlShapeType)
            Dim shp As HSSFSimpleShape = ctl.drwPage.CreateSimpleShape(Anchor(MmToPt(sngX), MmToPt(sngY), MmToPt(sngW), MmToPt(sngH)))
            shp.ShapeType = HSSFSimpleShape.OBJECT_TYPE_OVAL
            shp.IsNoFill = True
            shp.SetLineStyleColor(0, 0, 0)
            shp.LineWidth = HSSFShape.LINEWIDTH_ONE_PT
        End Sub

        ' The picture as PNG at the cell's corner, in its own size (pixels at its resolution).
        Public Sub Draw(ByVal bmp As Image)
            Dim bytPng As Byte()
            Using ms As New MemoryStream()
                bmp.Save(ms, Imaging.ImageFormat.Png)
                bytPng = ms.ToArray()
            End Using
            Dim sngDpiX As Single = If(bmp.HorizontalResolution > 1, bmp.HorizontalResolution, 96)
            Dim sngDpiY As Single = If(bmp.VerticalResolution > 1, bmp.VerticalResolution, 96)
            Dim intPic As Integer = ctl.wbBook.AddPicture(bytPng, PictureType.PNG)
            ctl.drwPage.CreatePicture(Anchor(0, 0, bmp.Width * 72 / sngDpiX, bmp.Height * 72 / sngDpiY), intPic)
        End Sub

        Private Shared Function MmToPt(ByVal sngMm As Single) As Double
            Return sngMm * 72 / 25.4
        End Function

        ' HSSF anchors count in columns/rows plus 1/1024 of a column width and 1/256 of a row height.
        Private Function Anchor(ByVal dblX As Double, ByVal dblY As Double, ByVal dblW As Double, ByVal dblH As Double) As HSSFClientAnchor
            Dim c1, c2, r1, r2, dx1, dx2, dy1, dy2 As Integer
            Walk(dblX, intCol, AddressOf ColPt, 1023, c1, dx1)
            Walk(dblX + dblW, intCol, AddressOf ColPt, 1023, c2, dx2)
            Walk(dblY, intRow, AddressOf RowPt, 255, r1, dy1)
            Walk(dblY + dblH, intRow, AddressOf RowPt, 255, r2, dy2)
            Return New HSSFClientAnchor(dx1, dy1, dx2, dy2, c1, r1, c2, r2)
        End Function

        Private Shared Sub Walk(ByVal dblPt As Double, ByVal intStart As Integer, ByVal fnSize As Func(Of Integer, Double), ByVal intScale As Integer, ByRef intIndex As Integer, ByRef intD As Integer)
            intIndex = intStart
            Do While dblPt >= fnSize(intIndex)
                dblPt -= fnSize(intIndex)
                intIndex += 1
            Loop
            intD = CInt(Math.Floor(dblPt / fnSize(intIndex) * intScale))
        End Sub

        ' Column width in points: Excel counts 1/256 of a character of about 7 pixels (3/4 point each).
        Private Function ColPt(ByVal c As Integer) As Double
            Return Math.Max(ctl.shtPage.GetColumnWidth(c) / 256.0 * 7 * 0.75, 1)
        End Function

        Private Function RowPt(ByVal r As Integer) As Double
            Dim rw As IRow = ctl.shtPage.GetRow(r)
            Return Math.Max(If(rw Is Nothing, ctl.shtPage.DefaultRowHeightInPoints, rw.HeightInPoints), 1)
        End Function
    End Class

    Public Class XlsOption
        Public Property ViewZoom As xlViewZoom
        Public Property ViewCaption As String = ""
        Friend blnPrint As Boolean
        Friend strPrinter As String = ""

        Public Sub SetPrinter(ByVal blnWPrint As Boolean, ByVal strWPrinter As String)
            blnPrint = blnWPrint
            strPrinter = strWPrinter
        End Sub
    End Class

    Public Class XlsOut
        Private ReadOnly ctl As XlsReportCtrl
        Friend Sub New(ByVal c As XlsReportCtrl)
            ctl = c
        End Sub

        Public Sub PreView()
            Save(ctl.Option.ViewCaption)
        End Sub

        Public Sub DoPrint(ByVal strDocName As String)
            Save(strDocName)
        End Sub

        ' Writes the pages (the template sheets dropped) as strName.xls.
        Private Sub Save(ByVal strName As String)
            Dim strDir As String = XlsReportCtrl.LocalPath(ctl.TempPath)
            If strDir.Length = 0 Then strDir = Application.StartupPath
            If strName.Length = 0 Then strName = Path.GetFileNameWithoutExtension(XlsReportCtrl.LocalPath(ctl.FileName))
            Do While ctl.intTemplates > 0 AndAlso ctl.wbBook.NumberOfSheets > ctl.intTemplates
                ctl.wbBook.RemoveSheetAt(0)
                ctl.intTemplates -= 1
            Loop
            For ii As Integer = ctl.intTemplates To ctl.wbBook.NumberOfSheets - 1
                ctl.wbBook.GetSheetAt(ii).HorizontallyCenter = (ctl.Page.Attr.Center = xlPageCenter.xlPageCenterHorizontal)
            Next
            Using fs As New FileStream(Path.Combine(strDir, strName & ".xls"), FileMode.Create, FileAccess.Write)
                ctl.wbBook.Write(fs)
            End Using
        End Sub
    End Class

End Namespace
