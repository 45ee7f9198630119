' Stands in for Microsoft Excel driven through COM (ProgID "Excel.Application"), late bound by
' modComFunc.ExcelNewBook, frmMainInp.OutputWBCard and modWDBFunc.OutputExcelReport. The books are
' handled with NPOI (HSSF, .xls). Excel shows the user the untitled copy that Sheets.Copy makes; here
' that copy is recalculated and written to a new .xls in the temp folder, whose path goes to standard
' output, and written there again after each later change.
Imports System.IO
Imports System.Runtime.InteropServices
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Namespace ComStubs

    <ProgId("Excel.Application")>
    Public Class ExcelApplication
        Public DisplayAlerts As Boolean = True
        Public Visible As Boolean
        Public ActiveWorkbook As ExcelWorkbook

        Public ReadOnly Property Workbooks As ExcelWorkbooks
            Get
                Return New ExcelWorkbooks(Me)
            End Get
        End Property
    End Class

    Public Class ExcelWorkbooks
        Private App As ExcelApplication

        Friend Sub New(ByVal oApp As ExcelApplication)
            App = oApp
        End Sub

        Public Function Open(ByVal Filename As String) As ExcelWorkbook
            Using fs As New FileStream(Filename, FileMode.Open, FileAccess.Read)
                App.ActiveWorkbook = New ExcelWorkbook(App, New HSSFWorkbook(fs))
            End Using
            Return App.ActiveWorkbook
        End Function
    End Class

    Public Class ExcelWorkbook
        Friend App As ExcelApplication
        Friend Book As HSSFWorkbook
        Private ShownPath As String
        Public Saved As Boolean

        Friend Sub New(ByVal oApp As ExcelApplication, ByVal oBook As HSSFWorkbook)
            App = oApp
            Book = oBook
        End Sub

        Public ReadOnly Property Sheets As ExcelSheets
            Get
                Return New ExcelSheets(Me)
            End Get
        End Property

        Public Function Worksheets(ByVal Index As String) As ExcelWorksheet
            Return New ExcelWorksheet(Me, Book.GetSheet(Index))
        End Function

        'the book is held in memory, so closing only takes it out of the application
        Public Sub Close(Optional ByVal SaveChanges As Boolean = False)
            If App.ActiveWorkbook Is Me Then App.ActiveWorkbook = Nothing
        End Sub

        'a book the user sees: written to its temp .xls, the first time to a new one
        Friend Sub Show()
            If ShownPath Is Nothing Then
                Dim tmp As String = Path.GetTempFileName()
                ShownPath = tmp & ".xls"
                File.Move(tmp, ShownPath)
                Console.WriteLine(ShownPath)
            End If
            'recalculated as Excel does, without dependency tracking: NPOI 2.4.1's tracking fails under Mono
            Dim ev As New HSSFFormulaEvaluator(Book, New NPOI.SS.Formula.TotallyImmutable())
            For i As Integer = 0 To Book.NumberOfSheets - 1
                For Each rw As IRow In Book.GetSheetAt(i)
                    For Each c As ICell In rw.Cells
                        If c.CellType = CellType.Formula Then ev.EvaluateFormulaCell(c)
                    Next
                Next
            Next
            Using fs As New FileStream(ShownPath, FileMode.Create)
                Book.Write(fs)
            End Using
        End Sub

        Friend Sub Changed()
            If ShownPath IsNot Nothing Then Show()
        End Sub
    End Class

    Public Class ExcelSheets
        Private Wb As ExcelWorkbook

        Friend Sub New(ByVal oWb As ExcelWorkbook)
            Wb = oWb
        End Sub

        'with no Before/After, every sheet goes to a new untitled book, which becomes the active one
        Public Sub Copy()
            Dim ms As New MemoryStream()
            Wb.Book.Write(ms)
            Dim nb As New ExcelWorkbook(Wb.App, New HSSFWorkbook(New MemoryStream(ms.ToArray())))
            Wb.App.ActiveWorkbook = nb
            If Wb.App.Visible Then nb.Show()
        End Sub
    End Class

    Public Class ExcelWorksheet
        Friend Wb As ExcelWorkbook
        Friend Sheet As ISheet

        Friend Sub New(ByVal oWb As ExcelWorkbook, ByVal oSheet As ISheet)
            Wb = oWb
            Sheet = oSheet
        End Sub

        Public Sub [Select]()
            Dim i As Integer = Wb.Book.GetSheetIndex(Sheet)
            Wb.Book.SetActiveSheet(i)
            Wb.Book.SetSelectedTab(i)
            Wb.Changed()
        End Sub

        '1-based, as in Excel
        Public Function Cells(ByVal Row As Integer, ByVal Column As Integer) As ExcelRange
            Return New ExcelRange(Me, Row - 1, Column - 1)
        End Function

        Public ReadOnly Property OLEObjects As ExcelOLEObjects
            Get
                Return New ExcelOLEObjects(Me)
            End Get
        End Property
    End Class

    Public Class ExcelRange
        Private Ws As ExcelWorksheet
        Private R As Integer
        Private C As Integer

        Friend Sub New(ByVal oWs As ExcelWorksheet, ByVal iR As Integer, ByVal iC As Integer)
            Ws = oWs
            R = iR
            C = iC
        End Sub

        Public WriteOnly Property Value As Object
            Set(ByVal v As Object)
                Dim rw As IRow = If(Ws.Sheet.GetRow(R), Ws.Sheet.CreateRow(R))
                rw.CreateCell(C).SetCellValue(CStr(v))
                Ws.Wb.Changed()
            End Set
        End Property
    End Class

    Public Class ExcelOLEObjects
        Private Ws As ExcelWorksheet

        Friend Sub New(ByVal oWs As ExcelWorksheet)
            Ws = oWs
        End Sub

        'embeds the file as an OLE package, shown as IconFileName's icon at the sheet's top left
        Public Function Add(ByVal Filename As String, ByVal Link As Boolean, ByVal DisplayAsIcon As Boolean, ByVal IconFileName As String, ByVal IconIndex As Integer, ByVal IconLabel As String) As ExcelOLEObject
            Dim bk As HSSFWorkbook = Ws.Wb.Book
            Dim ms As New MemoryStream()
            System.Drawing.Icon.ExtractAssociatedIcon(IconFileName).ToBitmap().Save(ms, System.Drawing.Imaging.ImageFormat.Png)
            Dim id As Integer = bk.AddOlePackage(File.ReadAllBytes(Filename), IconLabel, Filename, Filename)
            Dim pic As Integer = bk.AddPicture(ms.ToArray(), PictureType.PNG)
            Dim ob As New ExcelOLEObject(Ws, DirectCast(Ws.Sheet.CreateDrawingPatriarch(), HSSFPatriarch).CreateObjectData(New HSSFClientAnchor(), id, pic))
            ob.Place()
            Return ob
        End Function
    End Class

    Public Class ExcelOLEObject
        Private Ws As ExcelWorksheet
        Private Shape As HSSFObjectData
        Private Left As Double
        Private Top As Double
        Public ReadOnly Width As Double = 72
        Public ReadOnly Height As Double = 40

        Friend Sub New(ByVal oWs As ExcelWorksheet, ByVal oShape As HSSFObjectData)
            Ws = oWs
            Shape = oShape
        End Sub

        'the range of this one shape
        Public ReadOnly Property ShapeRange As ExcelOLEObject
            Get
                Return Me
            End Get
        End Property

        Public Sub IncrementLeft(ByVal Increment As Double)
            Left += Increment
            Place()
        End Sub

        Public Sub IncrementTop(ByVal Increment As Double)
            Top += Increment
            Place()
        End Sub

        'anchors the box Left, Top, Width, Height (points) in cells of the sheet's default size
        Friend Sub Place()
            Dim cw As Double = Ws.Sheet.GetColumnWidthInPixels(0) * 0.75
            Dim rh As Double = Ws.Sheet.DefaultRowHeightInPoints
            Shape.Anchor = New HSSFClientAnchor(CInt((Left Mod cw) / cw * 1023), CInt((Top Mod rh) / rh * 255), CInt(((Left + Width) Mod cw) / cw * 1023), CInt(((Top + Height) Mod rh) / rh * 255), Int(Left / cw), Int(Top / rh), Int((Left + Width) / cw), Int((Top + Height) / rh))
            Ws.Wb.Changed()
        End Sub
    End Class

End Namespace
