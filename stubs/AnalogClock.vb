' Stand-in for the Analog.AnalogClock control (a third-party clock control that is not here), as
' FrmMain's designer sets it up: a plainly drawn analogue clock showing the current time, ticking
' every second. Theme Turquoise colours the face, ThemeImage (when set) is drawn on the face,
' ThemeDotColor is the centre dot and the hour marks, ThemeMask Arabic writes the hours in
' Arabic-Indic digits.
Namespace Global.Analog

    Public Class AnalogClock
        Inherits System.Windows.Forms.Control

        Public Enum Themes
            Turquoise
        End Enum

        Public Enum Masks
            Arabic
        End Enum

        Public Property Theme As Themes
        Public Property ThemeDotColor As Color = Color.Yellow
        Public Property ThemeImage As Image
        Public Property ThemeMask As Masks

        Private WithEvents Tick As New Timer With {.Interval = 1000}

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            Tick.Start()
        End Sub

        Private Sub Tick_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Tick.Tick
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim G As Graphics = e.Graphics
            G.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Dim D As Single = Math.Min(Width, Height) - 4
            If D < 10 Then Return
            Dim Face As New RectangleF((Width - D) / 2, (Height - D) / 2, D, D)
            Dim CX As Single = Face.X + D / 2, CY As Single = Face.Y + D / 2, Rad As Single = D / 2
            Using B As New SolidBrush(Color.Turquoise)
                G.FillEllipse(B, Face)
            End Using
            If ThemeImage IsNot Nothing Then
                Dim Inner As RectangleF = RectangleF.Inflate(Face, -D * 0.15F, -D * 0.15F)
                G.DrawImage(ThemeImage, Inner)
            End If
            G.DrawEllipse(New Pen(Color.Teal, 3), Face)
            Dim Digits As String = If(ThemeMask = Masks.Arabic, "٠١٢٣٤٥٦٧٨٩", "0123456789")
            Using Dot As New SolidBrush(ThemeDotColor), Txt As New SolidBrush(Color.Navy), SF As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                For H As Integer = 1 To 12
                    Dim A As Double = H * Math.PI / 6
                    Dim S As String = ""
                    For Each Ch As Char In CStr(H)
                        S &= Digits(AscW(Ch) - AscW("0"c))
                    Next
                    G.DrawString(S, Font, Txt, CSng(CX + Rad * 0.78 * Math.Sin(A)), CSng(CY - Rad * 0.78 * Math.Cos(A)), SF)
                    G.FillEllipse(Dot, CSng(CX + Rad * 0.93 * Math.Sin(A)) - 2, CSng(CY - Rad * 0.93 * Math.Cos(A)) - 2, 4, 4)
                Next
                Dim T As Date = Now
                Hand(G, Color.Navy, 5, CX, CY, Rad * 0.5, (T.Hour Mod 12 + T.Minute / 60) * 30)
                Hand(G, Color.Navy, 3, CX, CY, Rad * 0.7, (T.Minute + T.Second / 60) * 6)
                Hand(G, Color.Red, 1, CX, CY, Rad * 0.8, T.Second * 6)
                G.FillEllipse(Dot, CX - 5, CY - 5, 10, 10)
            End Using
        End Sub

        Private Shared Sub Hand(ByVal G As Graphics, ByVal C As Color, ByVal W As Single, ByVal CX As Single, ByVal CY As Single, ByVal L As Double, ByVal Deg As Double)
            Dim A As Double = Deg * Math.PI / 180
            Using P As New Pen(C, W)
                G.DrawLine(P, CX, CY, CSng(CX + L * Math.Sin(A)), CSng(CY - L * Math.Cos(A)))
            End Using
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Tick.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
