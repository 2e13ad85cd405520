' Stand-in for the DX library (DxLibDLL.DX), a Windows renderer with keyboard, pad and sound that is
' not to be had here. It draws with System.Drawing into a 640x480 back buffer, shows it in a Windows
' Forms window, reads the keyboard from that window standing in for pad 1, and plays no sound.
Namespace DxLibDLL
    Public Class DX
        Public Const [TRUE] As Integer = 1
        Public Const DX_SCREEN_BACK As Integer = -2
        Public Const DX_PLAYTYPE_BACK As Integer = 1
        Public Const DX_PLAYTYPE_LOOP As Integer = 3
        Public Const DX_INPUT_PAD1 As Integer = 1
        Public Const DX_INPUT_KEY_PAD1 As Integer = 2
        Public Const PAD_INPUT_10 As Integer = &H2000
        Public Const KEY_INPUT_ESCAPE As Integer = Keys.Escape

        ' Pad bit i is held while PadKeys(i) is: down 1, left 2, right 4, up 8, then buttons 1 to 8.
        Private Shared ReadOnly PadKeys() As Keys = {Keys.Down, Keys.Left, Keys.Right, Keys.Up,
            Keys.Z, Keys.X, Keys.C, Keys.A, Keys.S, Keys.D, Keys.Q, Keys.W}

        Private Shared fWindowMode As Integer = 1
        Private Shared fTitle As String = ""
        Private Shared fWindow As GameWindow
        Private Shared fBack As New Bitmap(640, 480)
        Private Shared fFront As New Bitmap(640, 480)
        Private Shared fGraphics As Graphics = Graphics.FromImage(fBack)
        Private Shared fFrontGraphics As Graphics = Graphics.FromImage(fFront)
        Private Shared fFont As New Font(FontFamily.GenericSansSerif, 16, GraphicsUnit.Pixel)
        ' Each graph is kept twice: as loaded, and with the transparent colour of its load time.
        Private Shared ReadOnly fGraphs As New List(Of Bitmap())
        Private Shared fTransColor As Color?
        Private Shared fBright As Single = 1
        Private Shared fBrightAttr As Imaging.ImageAttributes
        Private Shared ReadOnly fHeld As New HashSet(Of Keys)
        Private Shared ReadOnly fSounds As New List(Of String)
        Private Shared ReadOnly fRandom As New Random()

        Public Shared Function ChangeWindowMode(ByVal pMode As Integer) As Integer
            fWindowMode = pMode
            Return 0
        End Function

        Public Shared Function SetWindowText(ByVal pTitle As String) As Integer
            fTitle = pTitle
            Return 0
        End Function

        Public Shared Function DxLib_Init() As Integer
            fWindow = New GameWindow(fWindowMode, fTitle)
            fWindow.Show()
            Return 0
        End Function

        Public Shared Function DxLib_End() As Integer
            If fWindow IsNot Nothing AndAlso Not fWindow.IsDisposed Then fWindow.Close()
            Return 0
        End Function

        Public Shared Function SetDrawScreen(ByVal pScreen As Integer) As Integer
            ' The target is ignored in this stub and every draw goes to the back buffer, whereas
            ' the DX library switches the draw target to the screen passed in.
            Return 0
        End Function

        Public Shared Function ClearDrawScreen() As Integer
            fGraphics.Clear(Color.Black)
            Return 0
        End Function

        ''' <summary>
        ''' The back buffer becomes the shown picture and the old picture the next back buffer.
        ''' </summary>
        Public Shared Function ScreenFlip() As Integer
            ' Unlike the DX library, which by default waits for the vertical blank when it flips,
            ' this stub returns at once, so nothing here holds the game to the display rate.
            Dim oShown As Bitmap = fBack
            Dim oShownGraphics As Graphics = fGraphics
            fBack = fFront
            fGraphics = fFrontGraphics
            fFront = oShown
            fFrontGraphics = oShownGraphics
            If fWindow IsNot Nothing AndAlso Not fWindow.IsDisposed Then
                fWindow.Picture = fFront
                fWindow.Refresh()
            End If
            Return 0
        End Function

        ''' <summary>
        ''' Handles the window's pending messages; -1 once the window has been closed.
        ''' </summary>
        Public Shared Function ProcessMessage() As Integer
            Application.DoEvents()
            If fWindow IsNot Nothing AndAlso fWindow.IsClosed Then Return -1
            Return 0
        End Function

        Public Shared Function LoadGraph(ByVal pPath As String) As Integer
            Dim oPlain As Bitmap
            Try
                Using oImage As Image = Image.FromFile(pPath.Replace("\"c, IO.Path.DirectorySeparatorChar))
                    oPlain = New Bitmap(oImage)
                End Using
            Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is OutOfMemoryException OrElse TypeOf ex Is ArgumentException
                Return -1
            End Try
            Dim oKeyed As Bitmap = oPlain
            If fTransColor.HasValue Then
                oKeyed = New Bitmap(oPlain)
                oKeyed.MakeTransparent(fTransColor.Value)
            End If
            fGraphs.Add({oPlain, oKeyed})
            Return fGraphs.Count - 1
        End Function

        Public Shared Function SetTransColor(ByVal pR As Integer, ByVal pG As Integer, ByVal pB As Integer) As Integer
            fTransColor = Color.FromArgb(pR, pG, pB)
            Return 0
        End Function

        Public Shared Function GetGraphSize(ByVal pHandle As Integer, ByRef pW As Integer, ByRef pH As Integer) As Integer
            Dim oGraph As Bitmap = Graph(pHandle, 0)
            If oGraph Is Nothing Then Return -1
            pW = oGraph.Width
            pH = oGraph.Height
            Return 0
        End Function

        Public Shared Function DrawGraph(ByVal pX As Integer, ByVal pY As Integer, ByVal pHandle As Integer, ByVal pTransFlag As Integer) As Integer
            Dim oGraph As Bitmap = Graph(pHandle, pTransFlag)
            If oGraph Is Nothing Then Return -1
            DrawImage(oGraph, pX, pY, oGraph.Width, oGraph.Height)
            Return 0
        End Function

        ''' <summary>
        ''' Draws centred on x, y, scaled by pRate and turned by pAngle radians.
        ''' </summary>
        Public Shared Function DrawRotaGraph(ByVal pX As Integer, ByVal pY As Integer, ByVal pRate As Double, ByVal pAngle As Double, ByVal pHandle As Integer, ByVal pTransFlag As Integer) As Integer
            Dim oGraph As Bitmap = Graph(pHandle, pTransFlag)
            If oGraph Is Nothing Then Return -1
            If pRate <= 0 Then Return 0
            Dim oState As Drawing2D.GraphicsState = fGraphics.Save()
            fGraphics.TranslateTransform(pX, pY)
            fGraphics.RotateTransform(CSng(pAngle * 180 / Math.PI))
            DrawImage(oGraph, -oGraph.Width * pRate / 2, -oGraph.Height * pRate / 2, oGraph.Width * pRate, oGraph.Height * pRate)
            fGraphics.Restore(oState)
            Return 0
        End Function

        ''' <summary>
        ''' Filled when pFill is 1, else the outline only; x2 and y2 lie just outside the box.
        ''' </summary>
        Public Shared Function DrawBox(ByVal pX1 As Integer, ByVal pY1 As Integer, ByVal pX2 As Integer, ByVal pY2 As Integer, ByVal pColor As Integer, ByVal pFill As Integer) As Integer
            If pX2 <= pX1 OrElse pY2 <= pY1 Then Return 0
            If pFill = 1 Then
                Using oBrush As New SolidBrush(ToColor(pColor))
                    fGraphics.FillRectangle(oBrush, pX1, pY1, pX2 - pX1, pY2 - pY1)
                End Using
            Else
                Using oPen As New Pen(ToColor(pColor))
                    fGraphics.DrawRectangle(oPen, pX1, pY1, pX2 - pX1 - 1, pY2 - pY1 - 1)
                End Using
            End If
            Return 0
        End Function

        Public Shared Function DrawString(ByVal pX As Integer, ByVal pY As Integer, ByVal pText As String, ByVal pColor As Integer) As Integer
            Using oBrush As New SolidBrush(ToColor(pColor))
                fGraphics.DrawString(pText, fFont, oBrush, pX, pY)
            End Using
            Return 0
        End Function

        Public Shared Function GetDrawStringWidth(ByVal pText As String, ByVal pLength As Integer) As Integer
            Return CInt(fGraphics.MeasureString(Left(pText, pLength), fFont).Width)
        End Function

        Public Shared Function GetColor(ByVal pR As Integer, ByVal pG As Integer, ByVal pB As Integer) As Integer
            Return (pR << 16) Or (pG << 8) Or pB
        End Function

        ''' <summary>
        ''' What is drawn after this shows at pR/255 of its brightness (one level for all three).
        ''' </summary>
        Public Shared Function SetDrawBright(ByVal pR As Integer, ByVal pG As Integer, ByVal pB As Integer) As Integer
            fBright = Math.Max(0, Math.Min(255, pR)) / 255.0F
            fBrightAttr = Nothing
            If fBright < 1 Then
                fBrightAttr = New Imaging.ImageAttributes()
                fBrightAttr.SetColorMatrix(New Imaging.ColorMatrix(New Single()() {
                    New Single() {fBright, 0, 0, 0, 0}, New Single() {0, fBright, 0, 0, 0},
                    New Single() {0, 0, fBright, 0, 0}, New Single() {0, 0, 0, 1, 0}, New Single() {0, 0, 0, 0, 1}}))
            End If
            Return 0
        End Function

        ''' <summary>
        ''' The bits of the keys held in the game window; the keyboard is pad 1 for every input.
        ''' </summary>
        Public Shared Function GetJoypadInputState(ByVal pInput As Integer) As Integer
            Dim iBits As Integer = 0
            For i As Integer = 0 To PadKeys.Length - 1
                If fHeld.Contains(PadKeys(i)) Then iBits = iBits Or (1 << i)
            Next
            If fHeld.Contains(Keys.Space) Then iBits = iBits Or PAD_INPUT_10
            Return iBits
        End Function

        ''' <summary>
        ''' This stub reads the code as a Windows Forms Keys value, which is why KEY_INPUT_ESCAPE is
        ''' set to Keys.Escape; the DX library's key constants are its own key codes, not Windows
        ''' key codes.
        ''' </summary>
        Public Shared Function CheckHitKey(ByVal pKey As Integer) As Integer
            Return If(fHeld.Contains(CType(pKey, Keys)), 1, 0)
        End Function

        ''' <summary>
        ''' A random integer from 0 to pMax inclusive.
        ''' </summary>
        Public Shared Function GetRand(ByVal pMax As Integer) As Integer
            Return fRandom.Next(pMax + 1)
        End Function

        Public Shared Function GetNowCount() As Integer
            Return Environment.TickCount
        End Function

        ''' <summary>
        ''' There is no sound device: a sound is a handle for its file, and playing it does nothing.
        ''' </summary>
        Public Shared Function LoadSoundMem(ByVal pPath As String) As Integer
            ' This stub checks only that the file exists, and a file that exists gets a handle
            ' here; the DX library also decodes the file and gives -1 for one it cannot read.
            If Not IO.File.Exists(pPath.Replace("\"c, IO.Path.DirectorySeparatorChar)) Then Return -1
            fSounds.Add(pPath)
            Return fSounds.Count - 1
        End Function

        Public Shared Function PlaySoundMem(ByVal pHandle As Integer, ByVal pPlayType As Integer) As Integer
            If pHandle < 0 OrElse pHandle >= fSounds.Count Then Return -1
            Return 0
        End Function

        Public Shared Function StopSoundMem(ByVal pHandle As Integer) As Integer
            Return 0
        End Function

        Private Shared Function Graph(ByVal pHandle As Integer, ByVal pTransFlag As Integer) As Bitmap
            If pHandle < 0 OrElse pHandle >= fGraphs.Count Then Return Nothing
            Return fGraphs(pHandle)(If(pTransFlag = 0, 0, 1))
        End Function

        Private Shared Sub DrawImage(ByVal pGraph As Bitmap, ByVal pX As Single, ByVal pY As Single, ByVal pW As Single, ByVal pH As Single)
            If fBrightAttr Is Nothing Then
                fGraphics.DrawImage(pGraph, pX, pY, pW, pH)
            Else
                fGraphics.DrawImage(pGraph, {New PointF(pX, pY), New PointF(pX + pW, pY), New PointF(pX, pY + pH)},
                    New RectangleF(0, 0, pGraph.Width, pGraph.Height), GraphicsUnit.Pixel, fBrightAttr)
            End If
        End Sub

        Private Shared Function ToColor(ByVal pColor As Integer) As Color
            Return Color.FromArgb(CInt(((pColor >> 16) And 255) * fBright), CInt(((pColor >> 8) And 255) * fBright), CInt((pColor And 255) * fBright))
        End Function

        ''' <summary>
        ''' The game window: 640x480, or the whole screen in full-screen mode with the picture
        ''' stretched to it. It keeps the keys held in it.
        ''' </summary>
        Private Class GameWindow
            Inherits Form

            Public Picture As Bitmap
            Public IsClosed As Boolean

            Public Sub New(ByVal pWindowMode As Integer, ByVal pTitle As String)
                Text = pTitle
                BackColor = Color.Black
                DoubleBuffered = True
                KeyPreview = True
                ClientSize = New Size(640, 480)
                If pWindowMode = 0 Then
                    FormBorderStyle = FormBorderStyle.None
                    StartPosition = FormStartPosition.Manual
                    Bounds = Screen.PrimaryScreen.Bounds
                Else
                    FormBorderStyle = FormBorderStyle.FixedSingle
                    MaximizeBox = False
                End If
            End Sub

            Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
                If Picture IsNot Nothing Then e.Graphics.DrawImage(Picture, ClientRectangle)
            End Sub

            Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
                Return True
            End Function

            Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
                fHeld.Add(e.KeyCode)
            End Sub

            Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
                fHeld.Remove(e.KeyCode)
            End Sub

            Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
                IsClosed = True
                MyBase.OnFormClosed(e)
            End Sub
        End Class
    End Class
End Namespace
