' Holds the settings, connection state and cached media lists that the rest of the program shares
' as module-level globals, plus helpers for layout, config loading and the cursor. ReadConfig
' fills the connection and display globals from an XML file found under gstrAppPath, so
' gstrAppPath must be set before it is called. ControlUtil positions a rectangle within a larger
' one, measures text and walks control trees. ShowWaitCursor uses the cursor functions imported
' from coredll.dll at the end of the module.
Imports System.Xml

Module library

#Region " Global Variables "

    ''' <summary>
    ''' ReadConfig joins this directly to "mediacontrol.xml" with no separator, so the value must
    ''' already end with one.
    ''' </summary>
    Public gstrAppPath As String
    Public gstrServerName As String
    Public gstrRefreshTime As String
    Public gstrIISVDir As String
    Public gstrServiceName As String
    Public gstrPassword As String

    Public gstrPlayerURL As String
    Public gbolConnected As Boolean
    ''' <summary>
    ''' A single instance is created when the module is first used, and every caller shares it.
    ''' </summary>
    Public g_player As New wmremote.WMPControllerService()

    Public gMediaListPlayLists() As Object

    Public gMediaListArtists() As Object
    Public gMediaListAlbums() As Object
    Public gMediaListGenres() As Object
    Public gMediaListVideos() As Object
    Public gMediaListAutoPlayLists() As Object

    Public gMediaType As String

    Public gstrWSMajorVersion As String
    Public gstrWSBuildNumber As String

    ''' <summary>
    ''' These three flags are overwritten by ReadConfig, which reads them from the
    ''' TrackTimeRemaining, AdvancedUI and AutoPlayListOn attributes.
    ''' </summary>
    Public gbTrackRemainingDisplay As Boolean = False
    Public gbTrackSliderBeingPushed As Boolean = False
    Public gbVolumeSliderBeingPushed As Boolean = False
    Public gbAdvancedUI As Boolean = False
    Public gbChangedByTimer As Boolean = False
    Public gbSkipStatus As Boolean = False
    Public gbAutoPlaylistOn As Boolean

#End Region
#Region " Control Util "

    Public Class ControlUtil

        ''' <summary>
        ''' The Has* tests compare for equality with one enum member each, so every single member
        ''' belongs to exactly one row test and one column test.
        ''' </summary>
        Public Shared Function HasTop(ByVal ca As MyContentAlignment) As Boolean
            Return (ca = MyContentAlignment.TopCenter) Or _
             (ca = MyContentAlignment.TopLeft) Or _
             (ca = MyContentAlignment.TopRight)
        End Function

        Public Shared Function HasMiddle(ByVal ca As MyContentAlignment) As Boolean
            Return (ca = MyContentAlignment.MiddleCenter) Or _
             (ca = MyContentAlignment.MiddleLeft) Or _
             (ca = MyContentAlignment.MiddleRight)
        End Function

        Public Shared Function HasBottom(ByVal ca As MyContentAlignment) As Boolean
            Return (ca = MyContentAlignment.BottomCenter) Or _
             (ca = MyContentAlignment.BottomLeft) Or _
             (ca = MyContentAlignment.BottomRight)
        End Function

        Public Shared Function HasLeft(ByVal ca As MyContentAlignment) As Boolean
            Return (ca = MyContentAlignment.BottomLeft) Or _
             (ca = MyContentAlignment.MiddleLeft) Or _
             (ca = MyContentAlignment.TopLeft)
        End Function

        Public Shared Function HasCenter(ByVal ca As MyContentAlignment) As Boolean
            Return (ca = MyContentAlignment.BottomCenter) Or _
             (ca = MyContentAlignment.MiddleCenter) Or _
             (ca = MyContentAlignment.TopCenter)
        End Function

        Public Shared Function HasRight(ByVal ca As MyContentAlignment) As Boolean
            Return (ca = MyContentAlignment.BottomRight) Or _
             (ca = MyContentAlignment.MiddleRight) Or _
             (ca = MyContentAlignment.TopRight)
        End Function

        ''' <summary>
        ''' The size is first clamped to r, then X and Y are moved. Top and left need no move
        ''' because r already starts there. For example, r=(10,20,100,50) with 40x80 and
        ''' MiddleCenter gives height 50, Y=20+0/2=20, X=10+60/2=40, so the result is (40,20,40,50).
        ''' CInt rounds halves to even, so a gap of 59 gives an offset of 30.
        ''' </summary>
        Public Shared Function GetAlignedRectangle(ByVal r As Rectangle, ByVal width As Integer, ByVal height As Integer, ByVal MyContentAlignment As MyContentAlignment) As Rectangle
            width = Math.Min(width, r.Width)
            height = Math.Min(height, r.Height)

            If HasMiddle(MyContentAlignment) Then r.Y = CInt(r.Y + (r.Height - height) / 2)
            If HasBottom(MyContentAlignment) Then r.Y = r.Bottom - height
            If HasCenter(MyContentAlignment) Then r.X = CInt(r.X + (r.Width - width) / 2)
            If HasRight(MyContentAlignment) Then r.X = r.Right - width

            r.Width = width
            r.Height = height
            Return r
        End Function

        ''' <summary>
        ''' Returns 0 for null or non-numeric text. Other exceptions, such as OverflowException for
        ''' out-of-range values, still reach the caller.
        ''' </summary>
        Public Shared Function ParseLax(ByVal s As String) As Decimal
            Try
                Return Decimal.Parse(s)
            Catch ex As ArgumentNullException
                Return 0
            Catch ex As FormatException
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' Both bounds are inclusive, so values equal to either bound return True.
        ''' </summary>
        Public Shared Function Within(ByVal x As Decimal, _
         ByVal _minimum As Decimal, ByVal _maximum As Decimal) As Boolean
            Return (x >= _minimum) And (x <= _maximum)
        End Function


        Public Shared Function GetSize(ByVal _text As String, ByVal maxWidth As Integer, _
         ByVal fontSourceControl As Windows.Forms.Control) As Size
            ' The 1x1 bitmap exists only to supply a Graphics to measure with. The text is always
            ' measured in Arial 10, whatever control is passed.
            Dim temp As New Bitmap(1, 1)
            Dim g As Graphics = Graphics.FromImage(temp)
            Dim font As New Font("arial", 10, FontStyle.Regular)
            Dim oneLineSize As Drawing.SizeF = _
             g.MeasureString(_text, font)
            ' Whole lines: 60 px in a 100 px width is 1 line, 150 px gives 2. A maxWidth of zero
            ' throws.
            Dim totalLines As Integer = _
               (CInt(oneLineSize.Width) \ maxWidth) + 1

            Dim result As Size

            If totalLines = 1 Then
                result = New Size(CInt(oneLineSize.Width), CInt(oneLineSize.Height))
            Else
                ' When the text wraps, the width is the full maxWidth and the height is the
                ' single-line height times the line count.
                result = New Size(maxWidth, CInt(oneLineSize.Height) * totalLines)
            End If

            g.Dispose()
            font.Dispose()
            temp.Dispose()
            Return result
        End Function

        ''' <summary>
        ''' Depth-first: each control is invalidated before its children.
        ''' </summary>
        Public Shared Sub InvalidateRecursive(ByVal control As Control)
            control.Invalidate()
            Dim i As Integer
            For i = 0 To control.Controls.Count - 1
                InvalidateRecursive(control.Controls.Item(i))
            Next i
        End Sub

        ''' <summary>
        ''' Returns c itself if it is a form, and Nothing if no ancestor is a form. The loop stops
        ''' before c.Parent is read on Nothing.
        ''' </summary>
        Public Shared Function FindForm(ByVal c As Control) As Windows.Forms.Form
            Do Until (c Is Nothing) Or (TypeOf c Is Windows.Forms.Form)
                c = c.Parent
            Loop
            Return CType(c, Windows.Forms.Form)
        End Function

    End Class

    ''' <summary>
    ''' Each member is a separate bit, with the top, middle and bottom rows in separate four-bit
    ''' groups.
    ''' </summary>
    Public Enum MyContentAlignment
        TopLeft = 1
        TopCenter = 2
        TopRight = 4
        MiddleLeft = 16
        MiddleCenter = 32
        MiddleRight = 64
        BottomLeft = 256
        BottomCenter = 512
        BottomRight = 1024
    End Enum

#End Region

    ''' <summary>
    ''' Returns True only if all eight attributes exist on the document's first node and the three
    ''' flags convert to Boolean. On failure, the globals assigned before the failing attribute keep
    ''' their new values. The reader is closed on both paths.
    ''' </summary>
    Public Function ReadConfig() As Boolean
        Dim xmldoc As New XmlDocument
        Dim node As XmlNode
        Dim reader As New System.IO.StreamReader(gstrAppPath & _
            "mediacontrol.xml")


        Try
            xmldoc.Load(reader)

            node = xmldoc.FirstChild

            gstrServerName = (node.Attributes.GetNamedItem("ServerName")).Value
            gstrIISVDir = (node.Attributes.GetNamedItem("IISVDir")).Value
            gstrServiceName = (node.Attributes.GetNamedItem("ServiceName")).Value
            gstrRefreshTime = (node.Attributes.GetNamedItem("RefreshTime")).Value
            gstrPassword = (node.Attributes.GetNamedItem("Password")).Value
            ' CType from String to Boolean accepts "True"/"False" in any case and numeric text;
            ' any other text throws and the function returns False.
            gbTrackRemainingDisplay = CType((node.Attributes.GetNamedItem("TrackTimeRemaining")).Value, Boolean)
            gbAdvancedUI = CType((node.Attributes.GetNamedItem("AdvancedUI")).Value, Boolean)
            gbAutoPlaylistOn = CType((node.Attributes.GetNamedItem("AutoPlayListOn")).Value, Boolean)

        Catch ex As Exception
            ReadConfig = False
            xmldoc = Nothing
            reader.Close()
            Exit Function
        End Try

        ReadConfig = True
        xmldoc = Nothing
        reader.Close()

    End Function

    Public Sub ShowWaitCursor( _
                ByVal bShowCursor As Boolean _
                )
        ' The standard Win32 identifier for the wait (hourglass) cursor, passed with a zero
        ' instance handle so that the system cursor is loaded.
        Dim IDC_WAIT As Integer = 32514
        Dim hCursor As Integer

        hCursor = 0
        If bShowCursor Then
            hCursor = LoadCursor(0, IDC_WAIT)
        End If
        ' When bShowCursor is False the handle stays 0, and SetCursor with a null handle removes
        ' the cursor.
        SetCursor(hCursor)
    End Sub

    ''' <summary>
    ''' Handles are declared as Integer, matching the Integer hCursor that ShowWaitCursor passes
    ''' between these two calls.
    ''' </summary>
    Public Declare Function LoadCursor Lib "coredll.dll" (ByVal zeroValue As Integer, ByVal cursorID As Integer) As Integer
    Public Declare Function SetCursor Lib "coredll.dll" (ByVal cursorHandle As Integer) As Integer
    Public Declare Function FindWindow Lib "coredll.dll" Alias "FindWindow" (ByVal className() As Char, ByVal WindowsName() As Char) As Integer
    Public Declare Function SetForegroundWindow Lib "coredll.dll" Alias "SetForegroundWindow" (ByVal hwnd As Integer) As Boolean

End Module
