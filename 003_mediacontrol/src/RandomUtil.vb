' Three classes that paint content directly rather than through child controls. PictureBoxUsurper
' and LabelUsurper each copy the bounds and content of an existing control, hook the Paint event
' of the form found by ControlUtil.FindForm, and remove the original control. The form then draws
' the copied image or text inside the saved rectangle. Their setters invalidate only that
' rectangle, so a change triggers a repaint through the same handler. ImageButton is a real
' control that switches between normal, pressed and disabled images and paints an optional centred
' caption.
Imports System.Windows.Forms
Imports System.Drawing

Imports System.Resources
Imports mediacontrol.library

Public Class PictureBoxUsurper

    Private _bounds As Rectangle
    Private _image As Image
    Private _form As Form

    Public Sub New(ByVal pictureBox As PictureBox)
        ' Bounds and image are read before the control is removed, and Paint uses these bounds as
        ' coordinates on the form's surface.
        _bounds = pictureBox.Bounds
        _image = pictureBox.Image
        _form = ControlUtil.FindForm(pictureBox)

        ' The handler is attached before removal so the form can draw the picture where the
        ' control used to be.
        AddHandler _form.Paint, AddressOf Paint
        _form.Controls.Remove(pictureBox)
    End Sub

    Public Property Image() As Image
        Get

            Image = _image
        End Get

        Set(ByVal Value As Image)
            _image = Value
            ' Only the saved rectangle is repainted, and the Paint handler redraws the new image
            ' there.
            _form.Invalidate(_bounds)
        End Set
    End Property

    Protected Overridable Sub Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim ia As New System.Drawing.Imaging.ImageAttributes()
        ' White is the colour key, so white pixels are skipped and whatever the form painted
        ' beneath them shows through.
        ia.SetColorKey(Color.White, Color.White)

        ' The source rectangle starts at the image origin and is the size of the bounds, so the
        ' image is drawn 1:1 and any part beyond the bounds is cropped.
        e.Graphics.DrawImage( _
            _image, _bounds, _
            0, 0, _bounds.Width, _bounds.Height, _
            GraphicsUnit.Pixel, _
            ia)
        ia.Dispose()
    End Sub

End Class

Public Class LabelUsurper

    Private _bounds As Rectangle
    Private _foreColor As Color
    Private _form As Form
    Private _text As String
    Private _font As Font

    Public Sub New(ByVal label As Control)
        _bounds = label.Bounds
        _text = label.Text
        _form = ControlUtil.FindForm(label)
        ' Colour and font are read before removal, while the label still inherits them from the
        ' form.
        _foreColor = label.ForeColor
        _font = label.Font
        AddHandler _form.Paint, AddressOf Paint
        _form.Controls.Remove(label)
    End Sub

    Protected Sub OnPaintBackground(ByVal e As PaintEventArgs)
        'Do nothing

    End Sub

    Public Property Font() As Font

        Get
            Font = _font
        End Get

        Set(ByVal Value As Font)
            _font = Value
            _form.Invalidate(_bounds)
        End Set
    End Property

    Public Property ForeColor() As Color

        Get
            ForeColor = _foreColor
        End Get

        Set(ByVal Value As Color)
            _foreColor = Value
            _form.Invalidate(_bounds)
        End Set
    End Property

    Public Property Text() As String

        Get
            Text = _text
        End Get

        Set(ByVal Value As String)
            _text = Value
            _form.Invalidate(_bounds)

        End Set
    End Property

    Protected Sub Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        ' And evaluates both sides, but VB compares Nothing as equal to "", so a Nothing text
        ' makes the test False without throwing.
        If Not _text Is Nothing And _text <> "" Then
            Dim size As SizeF = e.Graphics.MeasureString(_text, _font)
            ' The measured width is truncated and one pixel is added. The text is placed
            ' middle-left inside the saved bounds, and only the X and Y of the result are used.
            Dim rect As Rectangle = ControlUtil.GetAlignedRectangle(_bounds, CInt(size.Width) + 1, CInt(size.Height), MyContentAlignment.MiddleLeft)

            Dim brush As New SolidBrush(_foreColor)
            e.Graphics.DrawString( _
                _text, _
                _font, _
                brush, _
                rect.X, _
                rect.Y)
            brush.Dispose()
        End If
    End Sub

End Class

Public Class ImageButton
    Inherits Control

    Private _image As Image
    Private _pressedImage As Image
    Private _disabledImage As Image

    Private _pressed As Boolean

    Public Sub New()
        ' Takes no focus, so the keys go to the form.
        SetStyle(ControlStyles.Selectable, False)
    End Sub

    Protected Overloads Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        'Do nothing

    End Sub

    Protected Overloads Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        'Draw image, background and foreground text, if any

        If Not _image Is Nothing And Not _pressedImage Is Nothing And Not _disabledImage Is Nothing Then

            'Draw the appropriate image
            Dim image As Image
            ' The pressed state wins over the disabled state, so a disabled button still shows its
            ' pressed image while the mouse is held down.
            If _pressed Then
                image = _pressedImage
            ElseIf Not Enabled Then
                image = _disabledImage
            Else
                image = _image
            End If

            e.Graphics.DrawImage(image, 0, 0)

            'Fill in the area to the right of, or below, the image
            Dim backBrush As New SolidBrush(Me.BackColor)
            ' The uncovered strips are sized from the normal image, even when the pressed or
            ' disabled image is drawn. For example, a 40x20 image in a 50x20 client fills the
            ' strip from x=40 to x=50 at full height and adds no bottom strip.
            If _image.Width < Me.ClientSize.Width Then
                e.Graphics.FillRectangle( _
                    backBrush, _
                    _image.Width, _
                    0, _
                    Me.ClientSize.Width - _image.Width, _
                    Me.ClientSize.Height)
            End If

            If _image.Height < Me.ClientSize.Height Then
                e.Graphics.FillRectangle( _
                    backBrush, _
                    0, _
                    _image.Height, _
                    Me.ClientSize.Width, _
                    Me.ClientSize.Height - _image.Height)
            End If
            backBrush.Dispose()

        Else
            'Fill in the background; OnPaintBckground does nothing
            e.Graphics.Clear(Me.BackColor)
        End If


        If Not Me.Text Is Nothing And Me.Text <> "" Then
            ' The caption font is created and disposed on every paint.
            Dim font As Font = New Font("Arial", 9, FontStyle.Regular)
            Dim size As SizeF = e.Graphics.MeasureString(Me.Text, font)
            Dim rect As Rectangle = ControlUtil.GetAlignedRectangle(Me.ClientRectangle, CInt(size.Width) + 1, CInt(size.Height), MyContentAlignment.MiddleCenter)
            ' The caption is drawn over the picture, or over BackColor when there is none.
            e.Graphics.DrawString( _
                Me.Text, _
                font, _
                Brushes.Black, _
                rect.X, _
                rect.Y)
            font.Dispose()
        End If


        MyBase.OnPaint(e)
    End Sub

    Public Property Image() As Image
        Get

            Image = _image
        End Get

        Set(ByVal Value As Image)
            _image = Value
            Me.Invalidate()
        End Set
    End Property

    Public Property PressedImage() As Image
        Get
            PressedImage = _pressedImage
        End Get

        Set(ByVal Value As Image)
            _pressedImage = Value
            Me.Invalidate()
        End Set
    End Property

    Public Property DisabledImage() As Image
        Get
            DisabledImage = _disabledImage
        End Get
        Set(ByVal Value As Image)
            _disabledImage = Value
            Me.Invalidate()
        End Set
    End Property

    Protected Overloads Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)

        ' Any mouse button sets the pressed state, and the repaint then shows the pressed image.
        _pressed = True
        Invalidate()
    End Sub

    Protected Overloads Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)

        ' Releasing the button restores the normal or disabled image on the next paint.
        _pressed = False
        Invalidate()
    End Sub

End Class
