''' <summary>
''' CombineImage draws the second image's opaque pixels onto the first image and returns that same
''' bitmap, so blue lands at (1,1) while the transparent and uncovered pixels stay red. FillImage
''' returns a new canvas of the given width and height. With no further arguments the 4-pixel red
''' image covers all of 20 by 10. With 10, 0, 5, 5 only part of the canvas is painted: (2,2) stays
''' transparent and (12,2) turns red. For DataGridViewTextAndImageCell, AddImage sets the left
''' padding to the image width plus 1, and a second image is drawn into the first. The first image
''' is painted at the cell's left, and clearing Image restores a padding of 1.
''' </summary>
Public Class ImagesTests
    Private Shared Function Filled(size As Integer, colour As Color) As Bitmap
        Dim bmp As New Bitmap(size, size)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(colour)
        End Using
        Return bmp
    End Function

    <Fact>
    Sub CombineImage_DrawsTheOpaquePixelsOfTheSecondImage()
        Commons1.IamActivated = True
        Dim back As Bitmap = Filled(4, Color.Red), front As New Bitmap(2, 2)
        front.SetPixel(1, 1, Color.Blue)
        Dim result As Bitmap = Commons1.CombineImage(back, front)
        Assert.Same(back, result)
        Assert.Equal(Color.Blue.ToArgb, result.GetPixel(1, 1).ToArgb)
        Assert.Equal(Color.Red.ToArgb, result.GetPixel(0, 0).ToArgb)
        Assert.Equal(Color.Red.ToArgb, result.GetPixel(3, 3).ToArgb)
    End Sub

    <Fact>
    Sub FillImage_DrawsIntoACanvasOfTheGivenSize()
        Dim whole As Bitmap = Commons1.FillImage(Filled(4, Color.Red), 20, 10)
        Assert.Equal(New Size(20, 10), whole.Size)
        Assert.Equal(Color.Red.ToArgb, whole.GetPixel(15, 5).ToArgb)
        Dim part As Bitmap = Commons1.FillImage(Filled(4, Color.Red), 20, 10, 10, 0, 5, 5)
        Assert.Equal(0, part.GetPixel(2, 2).A)
        Assert.Equal(Color.Red.ToArgb, part.GetPixel(12, 2).ToArgb)
    End Sub

    <Fact>
    Sub TextAndImageCell_PadsForTheImageAndPaintsIt()
        Commons1.IamActivated = True
        Dim f As New Form, grid As New DataGridView With {.Dock = DockStyle.Fill, .RowHeadersVisible = False}
        grid.Columns.Add(New DataGridViewTextAndImageColumn With {.Width = 100})
        grid.Rows.Add("text")
        f.Controls.Add(grid)
        f.Show()
        Dim cell As DataGridViewTextAndImageCell = grid.Rows(0).Cells(0)
        Dim red As Bitmap = Filled(16, Color.Red), blue As New Bitmap(16, 16)
        blue.SetPixel(0, 0, Color.Blue)
        cell.AddImage(red)
        Assert.Equal(17, cell.Style.Padding.Left)
        cell.AddImage(blue)
        Assert.Same(red, cell.Image)
        Assert.Equal(Color.Blue.ToArgb, red.GetPixel(0, 0).ToArgb)
        Dim shot As New Bitmap(grid.Width, grid.Height)
        grid.DrawToBitmap(shot, New Rectangle(Point.Empty, grid.Size))
        Dim bounds As Rectangle = grid.GetCellDisplayRectangle(0, 0, False)
        Assert.Equal(Color.Red.ToArgb, shot.GetPixel(bounds.X + 4, bounds.Y + bounds.Height \ 2).ToArgb)
        cell.Image = Nothing
        Assert.Equal(New Padding(1), cell.Style.Padding)
        f.Close()
    End Sub
End Class
