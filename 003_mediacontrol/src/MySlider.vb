Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms


'Simple slider with components made
'from Bmp objects

''' <summary>
''' Slider whose thumb and bar are bitmap files found next to the assembly. StylusDown fires on
''' every mouse down, and StylusUp then ValueChanged fire on every mouse up.
''' </summary>
Public Class MySlider
    Inherits Control
    Public Event StylusDown()
    Public Event ValueChanged()
    Public Event StylusUp()

    'Media of the slider
    Private m_bmpSlider As Bitmap
    Private m_bmpBar As Bitmap
    Private m_bmpOffscreen As Bitmap
    ''' <summary>
    ''' Half the thumb width is kept free at each end of the bar so the thumb fits at both Min and
    ''' Max.
    ''' </summary>
    Private m_cxHalfSlider As Int32

    'Declarations
    Private m_fMouseDown As Boolean    'If mouse is down
    ''' <summary>
    ''' Set only by a left-button down; move and up act on the value only while this is True.
    ''' </summary>
    Private m_fTracking As Boolean     'If MouseDown is enabled
    Private m_nMin As Integer            'Minimum Position
    Private m_nMax As Integer            'Maximum Position
    Private m_nValCur As Integer         'Current Value
    Private m_cyMin As Integer
    Private originalPath As String = System.Reflection.Assembly.GetExecutingAssembly.GetName.CodeBase
    'Constructor(s)
    Public Sub New()
        ' Keeps everything up to and including the last backslash, so "\Apps\Player\Player.exe"
        ' becomes "\Apps\Player\", and image names are looked up in that folder.
        originalPath = Strings.Left(originalPath, Len(originalPath) - (Len(originalPath) - InStrRev(originalPath, "\")))
        'Initialize state
        m_fMouseDown = False
        m_fTracking = False
        m_nMin = 0
        m_nMax = 10
        m_nValCur = 0
        ' Takes no focus, so the keys go to the form.
        SetStyle(ControlStyles.Selectable, False)
    End Sub

    'Override OnPaintBackground events
    Protected Overloads Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        'Do Nothing, to not paint the background at all

    End Sub

    'Override OnPaint
    Protected Overloads Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics

        'Initialize the offscreen surface
        If m_bmpOffScreen Is Nothing OrElse m_bmpOffScreen.Size <> Me.ClientSize Then
            ' Created at the first paint, and again when the client size has changed.
            If Not m_bmpOffScreen Is Nothing Then m_bmpOffScreen.Dispose()
            m_bmpOffScreen = New Bitmap(Me.ClientSize.Width, Me.ClientSize.Height)
        End If
        ' Everything is composed here and copied to the screen in one step, since the background
        ' is never painted.
        g = Graphics.FromImage(m_bmpOffScreen)


        If Parent Is Nothing Then
            'Parent Does not exist
        Else
            'Parent exists, draw the bar
            g.DrawImage(m_bmpBar, 0, 0)
        End If

        'Draw the slider
        PaintSlider(g)

        e.Graphics.DrawImage(m_bmpOffScreen, 0, 0)
        g.Dispose()
    End Sub

    'Function: PaintSlider
    'Return: NA
    'Purpose:
    '   Draws the slider
    Sub PaintSlider(ByVal g As Graphics)
        Dim x As Integer
        Dim dStep As Double
        Dim ia As ImageAttributes

        'Calculate the StepSize
        dStep = CalculateStepSize()

        'Calculate the Current offset of the bitmap slider
        Try
            ' Left edge of the thumb. Width 100, thumb 20 wide, range 0 to 10 gives step 7.9;
            ' value 5 gives x = 39, and value 10 gives 79, so the thumb's right edge lands on
            ' pixel 99. If Max equals Min the step is infinite, 0 times infinity is NaN, the
            ' conversion throws, and x stays 0.
            x = Int((m_nValCur - m_nMin) * dStep)
        Catch ex As Exception

        End Try


        'Set up ImageAttributes so the color black
        'in this bmp file is transparent
        ia = New ImageAttributes()
        ' Black pixels of the thumb bitmap are left undrawn so the bar shows through.
        ia.SetColorKey(Color.Black, Color.Black)

        'Draw the image the image
        g.DrawImage(m_bmpSlider, _
            New Rectangle(x, 0, m_bmpSlider.Width, m_bmpSlider.Height), _
            0, 0, _
            m_bmpSlider.Width, _
            m_bmpSlider.Height, _
            GraphicsUnit.Pixel, _
            ia)
        ia.Dispose()

    End Sub

    'Function: OnMouseDown
    'Return: NA
    'Purpose:
    '   Called when mouse is down
    '   Begins tracking if the left button is pressed
    Protected Overloads Overrides Sub OnMouseDown( _
        ByVal e As System.Windows.Forms.MouseEventArgs)

        If e.Button = MouseButtons.Left Then

            'Update mouse state
            m_fMouseDown = True
            m_fTracking = True
            ' Capture keeps move and up events coming here after the stylus leaves the control.
            Me.Capture = True

            'Update the Value & Redraw if it changed
            Dim nPrevVal As Integer = m_nValCur

            UpdateValue(e.X)

            If m_nValCur <> nPrevVal Then
                Me.Invalidate()
            End If
        End If
        'Raise the event
        RaiseEvent StylusDown()
        MyBase.OnMouseDown(e)
    End Sub

    'Function: OnMouseUp
    'Return: NA
    'Purpose:
    '   Called when mouse is up
    '   Updates the state of the slider
    Protected Overloads Overrides Sub OnMouseUp( _
        ByVal e As System.Windows.Forms.MouseEventArgs)

        If m_fTracking Then

            'Update mouse state
            m_fMouseDown = False
            m_fTracking = False
            Me.Capture = False

            'Redraw
            Me.Invalidate()
        End If

        MyBase.OnMouseUp(e)
        'Raise the events
        RaiseEvent StylusUp()
        ' Raised on every mouse up, whether or not the value changed or tracking was active.
        RaiseEvent ValueChanged()

    End Sub

    'Function: MouseMove
    'Return: NA
    'Purpose:
    '   Updates the current value
    '   Redraws if value changes
    '   Sets MouseDown if true
    Protected Overloads Overrides Sub OnMouseMove( _
        ByVal e As System.Windows.Forms.MouseEventArgs)

        If m_fTracking Then

            'Update the value & redraw if changed
            Dim nPrevVal As Integer = m_nValCur

            UpdateValue(e.X)

            If m_nValCur <> nPrevVal Then

                'Remember Mouse Down
                m_fMouseDown = True
                Me.Invalidate()
            End If
        End If

        MyBase.OnMouseMove(e)
    End Sub

    'Function: CalculateStepSize
    'Return: dStep - Step size (double) to calculate from
    'Purpose:
    '   Local Function
    '   Gets the physical position of a prescribed 
    '   value along the slider's bar
    Private Function CalculateStepSize() As Double
        Dim dStep As Double

        'Step size is the amount of space each value
        '(between min and max inclusive) has to itself
        '
        'Total size of the slider bar without the slider
        'is Width - 2 * half width of the slider
        'Minus 1 more since max is inclusive, meaning
        'both Min and Max are included
        dStep = CDbl(Bounds.Width - (m_cxHalfSlider * 2) - 1) / CDbl(m_nMax - m_nMin)

        CalculateStepSize = dStep

    End Function

    'Function: UpdateValue
    'Return: NA
    'Purpose:
    '   Local Function
    '   Calculates the value for
    '   the slider
    Private Sub UpdateValue(ByVal x As Integer)

        ' The stylus x is used without subtracting the half thumb. With step 7.9 and Min 0, x = 40
        ' gives Int(5.06) = 5. A position past either end is clamped to the range below.
        Dim dStep As Double

        'Calculate the step size
        dStep = CalculateStepSize()

        'The relative x position of the slider
        'Is equal to the number of increments times the step width
        'As in nValCur * dStep
        'So
        m_nValCur = Int((x / dStep) + m_nMin)

        'Don't let the value below the minimum or above the maximum
        If m_nValCur < m_nMin Then m_nValCur = m_nMin
        If m_nValCur > m_nMax Then m_nValCur = m_nMax

    End Sub

    'Properties
    '
    Public Property Minimum() As Integer
        Get
            Minimum = m_nMin
        End Get

        Set(ByVal Value As Integer)
            'If setting the value before value is in the current range, adjust
            m_nMin = Value
            ' Pulls the current value up into range, but raises no ValueChanged.
            If m_nValCur < m_nMin Then m_nValCur = m_nMin
            Invalidate()
        End Set
    End Property

    Public Property Maximum() As Integer

        Get
            Maximum = m_nMax
        End Get

        Set(ByVal Value As Integer)
            'If setting the value before value is in the current range, adjust
            m_nMax = Value
            ' Pulls the current value down into range, but raises no ValueChanged.
            If m_nValCur > m_nMax Then m_nValCur = m_nMax
            Invalidate()
        End Set
    End Property

    Public Property Value() As Integer
        Get
            Value = m_nValCur
        End Get

        Set(ByVal Value As Integer)
            ' Out-of-range values are ignored. ValueChanged is raised only when the value is
            ' stored, but the control always repaints.
            If Value >= m_nMin And Value <= m_nMax Then
                m_nValCur = Value
                RaiseEvent ValueChanged()
            End If
            Invalidate()
            'End of set value
        End Set
    End Property

    Public WriteOnly Property SliderImage() As String
        Set(ByVal Value As String)
            ' Must be set before the first paint, because painting and step size both use this
            ' bitmap and its half width.
            m_bmpSlider = New Bitmap(originalPath + Value)
            m_cyMin = m_bmpSlider.Height
            ' Math.Round rounds halves to even: width 21 gives 10, width 23 gives 12.
            m_cxHalfSlider = Math.Round(m_bmpSlider.Width / 2)

        End Set
    End Property
    Public WriteOnly Property BarImage() As String
        Set(ByVal Value As String)
            m_bmpBar = New Bitmap(originalPath + Value)
        End Set
    End Property

    Protected Sub OnResize(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        Me.Height = m_cyMin
        Invalidate()
    End Sub

End Class
