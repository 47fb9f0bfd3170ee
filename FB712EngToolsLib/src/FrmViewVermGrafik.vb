''' <summary>
''' Handler for the ViewGrafikEvent of info dialogs; msg tells the map view what to show.
''' </summary>
Public Delegate Sub ViewGrafikEventHandler(ByVal sender As Object, ByVal msg As Integer)

''' <summary>
''' Base form of a map view. A map point (y, x) is drawn at pixel (y * MassY - YUr, -x * MassX - XUr)
''' of Pic: y goes right, x goes up. The wheel zooms about the mouse, the left button pans.
''' Derived forms draw their data in DrawDaten.
''' </summary>
Public Class FrmViewVermGrafik
    ''' <summary>
    ''' View bit of mViews: 4 shows the point keys.
    ''' </summary>
    Protected Const VIEW_PKZ As Integer = 4

    Private mPrj As Object = Nothing
    Private mWithData As Boolean = False
    Private mOptView As New clsOptGrafik
    Private mViews As Long = 0
    ''' <summary>
    ''' Highlight bits of the derived form for the next redraws. They are cleared when the user
    ''' zooms or pans with the mouse.
    ''' </summary>
    Protected mViewsTemp As Long = 0
    Private mY0Maus As Double = 0
    Private mX0Maus As Double = 0
    Private mVerschieben As Boolean = False
    Private mMausLast As Point
    Protected PenBlack As New Pen(Color.Black)

    ''' <summary>
    ''' The connected project. Setting it calls MakeAfterConnectPrj and then shows the whole view.
    ''' </summary>
    Public Property Prj() As Object
        Get
            Return mPrj
        End Get
        Set(ByVal Value As Object)
            mPrj = Value
            MakeAfterConnectPrj()
            ShowGesamtansicht()
        End Set
    End Property

    ''' <summary>
    ''' DrawDaten is called only while WithData is True.
    ''' </summary>
    Public Property WithData() As Boolean
        Get
            Return mWithData
        End Get
        Set(ByVal Value As Boolean)
            mWithData = Value
        End Set
    End Property

    Public ReadOnly Property OptView() As clsOptGrafik
        Get
            Return mOptView
        End Get
    End Property

    ''' <summary>
    ''' Pixel position in Pic of the last mouse-down, horizontal (Y0Maus) and vertical (X0Maus).
    ''' </summary>
    Public ReadOnly Property Y0Maus() As Double
        Get
            Return mY0Maus
        End Get
    End Property

    Public ReadOnly Property X0Maus() As Double
        Get
            Return mX0Maus
        End Get
    End Property

    Public Sub SetView(ByVal bit As Integer, ByVal flag As Boolean)
        SetMyView(mViews, bit, flag)
    End Sub

    Public Function IsView(ByVal bit As Integer) As Boolean
        Return (mViews And bit) <> 0
    End Function

    ''' <summary>
    ''' Sets (flag True) or clears the bit in views.
    ''' </summary>
    Public Sub SetMyView(ByRef views As Long, ByVal bit As Integer, ByVal flag As Boolean)
        If flag Then
            views = views Or bit
        Else
            views = views And Not CLng(bit)
        End If
    End Sub

    ''' <summary>
    ''' Toggles the bit in views and returns its new state.
    ''' </summary>
    Public Function ChangeMyView(ByRef views As Long, ByVal bit As Integer) As Boolean
        views = views Xor bit
        Return (views And bit) <> 0
    End Function

    Public Overridable Sub MakeAfterConnectPrj()
        mWithData = False
        mViewsTemp = 0
    End Sub

    ''' <summary>
    ''' Range of the data in map units; returns the number of points. The base has no data.
    ''' </summary>
    Public Overridable Function GetMinMaxYX(ByRef minY As Double, ByRef minX As Double,
                                           ByRef maxY As Double, ByRef maxX As Double) As Integer
        minY = -100
        minX = -100
        maxY = 100
        maxX = 100
        Return 0
    End Function

    Public Overridable Sub ShowPunktinfo()
    End Sub

    Public Overridable Sub MarkerPunktByPKZ(ByVal PKZ As String, ByVal rOpt As clsOptGrafik)
    End Sub

    ''' <summary>
    ''' Draws the data. g is already shifted by the origin, so a map point (y, x) lies at
    ''' (y * opt.MassY, -x * opt.MassX).
    ''' </summary>
    Public Overridable Sub DrawDaten(ByVal g As Graphics, ByVal opt As clsOptGrafik)
    End Sub

    Public Overridable Sub OnViewGrafikEvent(ByVal sender As Object, ByVal msg As Integer)
        AktView()
    End Sub

    Public Sub AktView()
        Pic.Invalidate()
    End Sub

    ''' <summary>
    ''' Redraws drawing, scale bar and legend without changing scale or origin.
    ''' </summary>
    Public Sub AktAllView()
        Pic.Invalidate()
        PicMass.Invalidate()
        PicColors.Invalidate()
    End Sub

    ''' <summary>
    ''' Fits the range of GetMinMaxYX into Pic with a margin and redraws.
    ''' </summary>
    Public Sub ShowGesamtansicht()
        Dim minY, minX, maxY, maxX As Double
        GetMinMaxYX(minY, minX, maxY, maxX)
        mOptView.MassY = 0.9 * Math.Min(Math.Max(Pic.ClientSize.Width, 1) / (maxY - minY),
                                        Math.Max(Pic.ClientSize.Height, 1) / (maxX - minX))
        mOptView.MassX = mOptView.MassY
        ChangeUrsprungByMiddle((minY + maxY) / 2, (minX + maxX) / 2)
        AktAllView()
    End Sub

    ''' <summary>
    ''' Moves the origin so that map point (y, x) is the centre of Pic. Does not redraw.
    ''' </summary>
    Public Sub ChangeUrsprungByMiddle(ByVal y As Double, ByVal x As Double)
        mOptView.YUr = y * mOptView.MassY - Pic.ClientSize.Width / 2
        mOptView.XUr = -x * mOptView.MassX - Pic.ClientSize.Height / 2
    End Sub

    ''' <summary>
    ''' Point symbol: a circle of 7 pixels at map point (y, x), filled with brush and outlined with pen.
    ''' </summary>
    Public Sub DrawSignatur2(ByVal g As Graphics, ByVal y As Single, ByVal x As Single,
                             ByVal brush As Brush, ByVal pen As Pen, ByVal opt As clsOptGrafik)
        Dim py As Single = y * opt.MassY - 3.5
        Dim px As Single = -x * opt.MassX - 3.5
        g.FillEllipse(brush, py, px, 7, 7)
        g.DrawEllipse(pen, py, px, 7, 7)
    End Sub

    ''' <summary>
    ''' Pic fills what the tool panel leaves only while it lies in front of it, whatever order a
    ''' derived form's designer gave the two.
    ''' </summary>
    Private Sub FrmViewVermGrafik_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Pic.BringToFront()
    End Sub

    Private Sub Pic_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Pic.Paint
        If Not mWithData Then Exit Sub
        e.Graphics.TranslateTransform(-mOptView.YUr, -mOptView.XUr)
        DrawDaten(e.Graphics, mOptView)
    End Sub

    ''' <summary>
    ''' Scale bar of about 100 pixels, its length rounded to 1, 2 or 5 times a power of ten metres.
    ''' </summary>
    Private Sub PicMass_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles PicMass.Paint
        Dim laenge As Double = 100 / mOptView.MassY
        Dim p As Double = 10 ^ Math.Floor(Math.Log10(laenge))
        If laenge >= 5 * p Then
            laenge = 5 * p
        ElseIf laenge >= 2 * p Then
            laenge = 2 * p
        Else
            laenge = p
        End If
        e.Graphics.FillRectangle(Brushes.Black, 10, 22, CSng(laenge * mOptView.MassY), 5)
        e.Graphics.DrawString(Format(laenge, "0.###") & " m", Me.Font, Brushes.Black, 8, 4)
    End Sub

    Private Sub Pic_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Pic.MouseDown
        mY0Maus = e.X
        mX0Maus = e.Y
        mMausLast = e.Location
        mVerschieben = (e.Button = MouseButtons.Left)
    End Sub

    Private Sub Pic_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Pic.MouseMove
        If Not mVerschieben OrElse e.Location = mMausLast Then Exit Sub
        mOptView.YUr = mOptView.YUr - (e.X - mMausLast.X)
        mOptView.XUr = mOptView.XUr - (e.Y - mMausLast.Y)
        mMausLast = e.Location
        mViewsTemp = 0
        AktView()
    End Sub

    Private Sub Pic_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Pic.MouseUp
        mVerschieben = False
    End Sub

    ''' <summary>
    ''' Zooms by 1.25 per notch about the mouse position, which keeps its map point. The form takes
    ''' the wheel: Mono gives it to the focused control, which Pic never is, and on Windows Pic
    ''' passes it on to the form.
    ''' </summary>
    Private Sub FrmViewVermGrafik_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseWheel
        Dim f As Double = If(e.Delta > 0, 1.25, 0.8)
        Dim m As Point = Pic.PointToClient(MousePosition)
        mOptView.MassY = mOptView.MassY * f
        mOptView.MassX = mOptView.MassY
        mOptView.YUr = (mOptView.YUr + m.X) * f - m.X
        mOptView.XUr = (mOptView.XUr + m.Y) * f - m.Y
        mViewsTemp = 0
        AktAllView()
    End Sub

    Private Sub Pic_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Pic.Resize
        AktAllView()
    End Sub

    Private Sub menPunktinfo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menPunktinfo.Click
        ShowPunktinfo()
    End Sub

    Private Sub menSuchePunkt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menSuchePunkt.Click
        Dim myFrm As New frmEditWert
        myFrm.Text = "Punktkennzeichen angeben"
        If myFrm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            MarkerPunktByPKZ(myFrm.Wert, mOptView)
        End If
    End Sub

    Private Sub menGesamtansicht_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menGesamtansicht.Click
        ShowGesamtansicht()
    End Sub

    Private Sub menViewPKZ_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menViewPKZ.Click
        SetView(VIEW_PKZ, menViewPKZ.Checked)
        AktView()
    End Sub
End Class
