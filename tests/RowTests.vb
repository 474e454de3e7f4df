Imports System.Reflection
Imports System.Runtime.InteropServices

''' <summary>A report row's image, its detail form, and F8 売価変更.</summary>
Public Class RowTests
    Inherits FormTest

    ''' <summary>
    ''' dup and dup2 from libc swap file descriptor 1 (standard output), so output written to it by
    ''' the program that F8 starts lands in a file.
    ''' </summary>
    <DllImport("libc")>
    Private Shared Function dup(fd As Integer) As Integer
    End Function
    <DllImport("libc")>
    Private Shared Function dup2(fd As Integer, fd2 As Integer) As Integer
    End Function

    Private Sub Report(Optional strRows As String = "")
        Start(strRows)
        SetInputs()
        Answering(Sub() Press(Keys.F11))
    End Sub

    ''' <summary>A mouse press on the row's first cell, once the image of the row selected before has loaded.</summary>
    Private Sub ClickRow(intRow As Integer)
        Dim pic As PictureBox = Ctl(Of PictureBox)("PictureBox1")
        Assert.True(WaitFor(Function() pic.Image IsNot Nothing AndAlso pic.Image IsNot pic.InitialImage))
        Dim rct As Rectangle = frm.dgvDISP.GetCellDisplayRectangle(0, intRow, False)
        ' The press lands 5 pixels inside column 0 of the row, measured from the cell rectangle's
        ' corner.
        Raise(frm.dgvDISP, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, rct.X + 5, rct.Y + 5, 0))
    End Sub

    <Fact>
    Public Sub SelectingRow_ShowsItsImage_OrTheBlankErrorImage()
        ' Images are read from folder/maker/HINBAN.jpg. The folder comes from the SNAME 329 row
        ' below, with a trailing slash, and a fresh GUID keeps each run apart.
        Dim strImages As String = Path.Combine(Path.GetTempPath(), "h8414mt-img-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(strImages, "101"))
        Using bmp As New Bitmap(7, 5)
            bmp.Save(Path.Combine(strImages, "101", "A-100.jpg"), Imaging.ImageFormat.Jpeg)
        End Using
        Report("INSERT INTO SNAME VALUES (1, 999, 329, '', '" & strImages & "/', 0);")
        Dim pic As PictureBox = Ctl(Of PictureBox)("PictureBox1")
        ' A width of 7 identifies the saved bitmap of row 0, maker 101 and A-100, which loads
        ' after the fetch.
        Assert.True(WaitFor(Function() pic.Image IsNot Nothing AndAlso pic.Image.Width = 7))

        ClickRow(2)
        ' Row 2 is B-200 of maker 102, which has no file, so the box shows its ErrorImage.
        Assert.True(WaitFor(Function() pic.Image Is pic.ErrorImage))
    End Sub

    <Fact>
    Public Sub DoubleClickOnRow_OpensTheDetailOfItsCodeAndNumber_ButNotOnTheHeader()
        Report()
        ' The handler is called directly through reflection with a built event, so a header row
        ' index can be passed as well.
        Dim mi As MethodInfo = frm.GetType().GetMethod("dgvDISP_CellMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim fncOpened As Func(Of Integer, H8410MT.frmH8410MT) =
            Function(intRow)
                Dim dtl As H8410MT.frmH8410MT = Nothing
                Dim e As New DataGridViewCellMouseEventArgs(0, intRow, 0, 0, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
                Answering(Sub() mi.Invoke(frm, {frm.dgvDISP, e}),
                          Sub(dlg)
                              dtl = CType(dlg, H8410MT.frmH8410MT)
                              dlg.Close()
                          End Sub)
                Return dtl
            End Function
        Dim frmDetail As H8410MT.frmH8410MT = fncOpened(2)
        Assert.Equal(102, frmDetail.mintMAKER)
        Assert.Equal("B-200", frmDetail.mstrHINBAN)
        ' Row -1 is the header, where no detail form opens, so the function returns Nothing.
        Assert.Null(fncOpened(-1))
    End Sub

    <Fact>
    Public Sub F8_StartsPriceChangeWithCodeAndNumber_AndWaitsForItsEnd()
        Report()
        ClickRow(2)
        Dim strOut As String = Path.Combine(Path.GetDirectoryName(strDB), "H8221MT.txt")
        ' The real standard output is saved so that Finally can put it back even if an assertion
        ' fails.
        Dim intStdout As Integer = dup(1)
        Dim blnDisabled As Boolean
        Using fs As New FileStream(strOut, FileMode.Create)
            Try
                dup2(CInt(fs.SafeFileHandle.DangerousGetHandle()), 1)
                Press(Keys.F8)
                ' This is read right after the press, because the form stays disabled only while
                ' the started program runs.
                blnDisabled = Not frm.Enabled
                Assert.True(WaitFor(Function() frm.Enabled))
            Finally
                dup2(intStdout, 1)
            End Try
        End Using
        Assert.True(blnDisabled)
        ' The started program's output shows the maker and product number of the clicked row 2.
        Assert.Equal("-maker 102 -hinban B-200", File.ReadAllText(strOut).Trim())
    End Sub
End Class
