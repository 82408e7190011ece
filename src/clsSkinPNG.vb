' Builds one skin's icon sets from a PNG in the skins folder under App.Path. Load reads the skin's
' colours from its right-hand corner pixels and draws the shared icon image over it. It then cuts
' the image into 86-pixel-wide tiles and shrinks each tile into a large and a small bitmap. Both
' sets are keyed by the IconNames entry at the tile's position and read by name or index.
Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports LibLorbeto
Imports LibLorbetoWin.Globals
Imports LibLorbetoWin.App

Public Class clsSkinPNG
    Private Const OrigWidth As Integer = 86
    Private Const OrigHeight As Integer = 100
    Private Const LgWidth As Integer = 26
    Private Const LgHeight As Integer = 30
    Private Const SmlWidth As Integer = 18
    Private Const SmlHeight As Integer = 22

    Private mvarBG As Color = Drawing.Color.Empty
    Private mvarFG As Color = Drawing.Color.Empty
    Private colSmallIcons As New clsCollection(Of Bitmap)
    Private colLargeIcons As New clsCollection(Of Bitmap)

    Public Function Load(SkinFile As String, Icons As Bitmap) As Boolean
        Load = False
        colSmallIcons.Clear()
        colLargeIcons.Clear()

        Dim MainBar As Bitmap
        Try
            MainBar = New Bitmap(Path.Combine(App.Path, "skins", SkinFile))
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
            Exit Function
        End Try

        ' Colours are read before the icon image is drawn at (0,0), so they come from the skin
        ' itself rather than the overlay.
        ExtractFGandBG(MainBar)

        Dim G As Graphics = Graphics.FromImage(MainBar)
        G.DrawImage(Icons, New Point(0, 0))
        G.Dispose()

        Dim Lg As Bitmap
        Dim Sml As Bitmap
        ' These serve as destination rectangles. Each 85x99 source region is scaled into 25x29 or
        ' 17x21 at the top-left, leaving the last column and row of the 26x30 or 18x22 bitmap
        ' transparent.
        Dim srcL As New Rectangle(0, 0, 25, 29)
        Dim srcS As New Rectangle(0, 0, 17, 21)

        Try

            Dim L As Integer = 0
            ' One tile for each 86 pixels that the image holds. For example, a width of 860 gives
            ' 10 tiles, the last starting at X=774.
            For X = 0 To MainBar.Width - 1 Step OrigWidth

                Lg = New Bitmap(LgWidth, LgHeight)
                G = Graphics.FromImage(Lg)
                G.DrawImage(MainBar, srcL, New Rectangle(X, 0, 85, 99), GraphicsUnit.Pixel)
                G.Dispose()
                ' Tile L is keyed by IconNames(L). An exception here or while drawing jumps to the
                ' Catch, so Load returns False.
                colLargeIcons.Add(Lg, IconNames(L))

                Sml = New Bitmap(SmlWidth, SmlHeight)
                G = Graphics.FromImage(Sml)
                G.DrawImage(MainBar, srcS, New Rectangle(X, 0, 85, 99), GraphicsUnit.Pixel)
                G.Dispose()
                colSmallIcons.Add(Sml, IconNames(L))

                L = L + 1
            Next
            MainBar.Dispose()

            Load = True
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try

    End Function

    Private Sub ExtractFGandBG(MainBar As Bitmap)
        Try

            ' The top-right pixel gives the background and the bottom-right the foreground; system
            ' window colours are used if reading fails.
            mvarBG = MainBar.GetPixel(MainBar.Width - 1, 0)
            mvarFG = MainBar.GetPixel(MainBar.Width - 1, MainBar.Height - 1)

        Catch ex As Exception
            mvarBG = SystemColors.Window
            mvarFG = SystemColors.WindowText
        End Try

    End Sub

    Public Function BG() As Color
        Return mvarBG
    End Function

    Public Function FG() As Color
        Return mvarFG
    End Function

    Default ReadOnly Property SmallIcon(Name As String) As Bitmap
        Get
            Return colSmallIcons(Name)
        End Get
    End Property

    Default ReadOnly Property SmallIcon(Index As Integer) As Bitmap
        Get
            Return colSmallIcons(Index)
        End Get
    End Property

    ReadOnly Property LargeIcon(Name As String) As Bitmap
        Get
            Return colLargeIcons(Name)
        End Get
    End Property

    ReadOnly Property LargeIcon(Index As Integer) As Bitmap
        Get
            Return colLargeIcons(Index)
        End Get
    End Property


End Class
