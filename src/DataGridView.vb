' Defines a grid column whose cells draw an image to the left of their text. The column only
' installs a DataGridViewTextAndImageCell as its template. Each cell stores its own image and
' widens its left padding by the image width, so the text starts past the image. The cell draws
' the image after the normal text painting. AddImage merges a second image into the existing one
' through CombineImage.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D

''' <summary>
''' An example of how to draw an image in a DataGridView cell together with text.
''' </summary>
Public Class DataGridViewTextAndImageColumn : Inherits DataGridViewTextBoxColumn
    Public Sub New()
        CellTemplate = New DataGridViewTextAndImageCell()
    End Sub

    Public Overrides Function Clone() As Object
        Return MyBase.Clone()
    End Function

    Private ReadOnly Property DataGridViewTextAndImageCellTemplate() As Object
        Get
            Return CellTemplate
        End Get
    End Property
End Class

Public Class DataGridViewTextAndImageCell : Inherits DataGridViewTextBoxCell
    Dim mImage As Image
    Public Sub New()
        Me.Image = Nothing
    End Sub
    ''' <summary>
    ''' The first image is stored as it is. Later ones go through CombineImage, and the setter then
    ''' recomputes the padding from the combined width.
    ''' </summary>
    Sub AddImage(newImage As Image)
        If mImage Is Nothing Then
            Me.Image = newImage
        Else
            Me.Image = CombineImage(mImage, newImage)
        End If
    End Sub
    Property Image() As Image
        Get
            Return mImage
        End Get
        Set(ByVal value As Image)
            mImage = value
            ' Padding is set on this cell's own style, so the shift applies only here; a
            ' 16-pixel-wide image gives a left padding of 17.
            If IsNothing(mImage) Then
                Me.Style.Padding = New _
                                   Padding(1, 1, 1, 1)
            Else

                Me.Style.Padding = New _
                    Padding(1 + mImage.Width, 1, 1, 1)

            End If
        End Set
    End Property

    Public Overrides Function Clone() As Object
        Dim dataGridViewCell As _
            DataGridViewTextAndImageCell = _
            CType(MyBase.Clone(), DataGridViewTextAndImageCell)
        ' Assigning through the property copies the image reference and also sets the clone's
        ' padding to match.
        dataGridViewCell.Image = Me.Image
        Return dataGridViewCell
    End Function

    Protected Overrides Sub Paint( _
        ByVal graphics As System.Drawing.Graphics, _
        ByVal clipBounds As System.Drawing.Rectangle, _
        ByVal cellBounds As System.Drawing.Rectangle, _
        ByVal rowIndex As Integer, _
        ByVal cellState As System.Windows.Forms.DataGridViewElementStates, _
        ByVal value As Object, _
        ByVal formattedValue As Object, _
        ByVal errorText As String, _
        ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle, _
        ByVal advancedBorderStyle As System.Windows.Forms.DataGridViewAdvancedBorderStyle, _
        ByVal paintParts As System.Windows.Forms.DataGridViewPaintParts _
        )


        ' Paint the base class.
        MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, _
            cellState, value, formattedValue, errorText, cellStyle, _
            advancedBorderStyle, (paintParts))

        If IsNothing(mImage) Then
        Else

            Dim contSave As GraphicsContainer

            ' Save the state of the Graphics object.
            contSave = graphics.BeginContainer

            ' Clipping to the cell keeps an image larger than the cell from drawing over
            ' neighbouring cells; EndContainer below removes the clip again.
            graphics.SetClip(cellBounds)
            ' Draw an image.

            Dim point1 As Point = cellBounds.Location

            ' Increment the location by 2 pixels.
            point1.X = point1.X + 2
            ' Centres the image vertically: in a 22-pixel row with a 16-pixel image, the top lands
            ' 11 - 8 = 3 pixels below the cell top.
            point1.Y = point1.Y + (cellBounds.Height / 2) - (Image.Height / 2)

            graphics.DrawImageUnscaled(Image, point1)


            ' Restore the state of the Graphics object.
            graphics.EndContainer(contSave)
        End If
    End Sub

    Private ReadOnly Property DataGridViewTextAndImageColumn() As DataGridViewTextAndImageColumn
        Get
            Return CType(OwningColumn, DataGridViewTextAndImageColumn)
        End Get
    End Property
End Class
