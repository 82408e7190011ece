Imports System.Drawing
Imports System.IO
Imports LibLorbeto
Imports LibLorbetoWin.Globals
Imports LibLorbetoWin.App

Public Class clsSkinsPNG

    Private colSkins As New clsCollection(Of clsSkinPNG)
    Private cCurrent As clsSkinPNG

    Public ReadOnly Property Count As Integer
        Get
            Return colSkins.Count

        End Get
    End Property

    ''' <summary>
    ''' SetCurrentSkin must be called first. Until then cCurrent is Nothing.
    ''' </summary>
    Public ReadOnly Property BG As Color
        Get
            Return cCurrent.BG

        End Get
    End Property

    Public ReadOnly Property FG As Color
        Get
            Return cCurrent.FG

        End Get
    End Property

    ''' <summary>
    ''' Skin file 1 is the icon overlay. It is loaded once and drawn onto every other skin. Any
    ''' exception, including a missing file 1, is logged and ends the loop early. The result is
    ''' True only if at least one skin was loaded.
    ''' </summary>
    Public Function LoadSkins() As Boolean
        colSkins.Clear()

        Dim MainBar As Bitmap
        Dim S As clsSkinPNG
        Try
            MainBar = New Bitmap(Path.Combine(App.Path, "skins", "yPlay2 Skin Files_1.png"))
            For Each SkinFilename As String In SkinFiles()
                If Not SkinFilename.EndsWith("_1.png") Then
                    'Skip 1st - always default
                    S = New clsSkinPNG
                    If S.Load(SkinFilename, MainBar) Then
                        ' Skins are keyed by filename and also reachable by their 1-based
                        ' position.
                        colSkins.Add(S, SkinFilename)
                    End If
                End If
            Next
            MainBar.Dispose()

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try


        If colSkins.Count = 0 Then
            LoadSkins = False
        Else
            LoadSkins = True
        End If
    End Function


    ''' <summary>
    ''' Returns skin files sorted by the number after the underscore, with gaps removed.
    ''' </summary>
    Private Function SkinFiles() As clsCollection(Of String)
        SkinFiles = New clsCollection(Of String)
        Dim cFiles As New clsCollection(Of String)
        cFile.FillFiles(Path.Combine(App.Path, "skins"), "*.png", cFiles)

        If cFiles.Count > 0 Then
            Dim SkinArray(cFiles.Count - 1) As String
            Dim S As String
            For A = 1 To cFiles.Count
                S = cFiles(A)
                If S.ToLower.StartsWith("yplay2 skin files") Then
                    If S.IndexOf("_") > 0 And S.IndexOf(".") > 0 Then
                        Dim skinNumber As String
                        ' "yPlay2 Skin Files_3.png" gives "3", which is stored in slot 2.
                        skinNumber = Mid(S, InStr(S, "_") + 1)
                        skinNumber = Left(skinNumber, InStr(skinNumber, ".") - 1)
                        ' The array size is the count of all .png files in the folder. A number
                        ' outside 1 to that count throws, and LoadSkins catches it.
                        SkinArray(skinNumber - 1) = S
                    End If
                End If

            Next

            For Each S In SkinArray
                If S IsNot Nothing AndAlso S.Length > 0 Then
                    SkinFiles.Add(S)

                End If

            Next

        End If

    End Function


    ReadOnly Property SmallIcon(SkinIndex As Integer, IconIdx As Integer) As Bitmap
        'Gets a reference to the 17x21 iconset
        Get
            Return colSkins(SkinIndex).SmallIcon(IconIdx)
        End Get
    End Property

    Default ReadOnly Property LargeIcon(SkinIndex As Integer, IconIdx As Integer) As Bitmap
        'Gets a reference to the specified 25x29 iconset
        Get
            Return colSkins(SkinIndex).LargeIcon(IconIdx)
        End Get
    End Property

    ReadOnly Property SmallIcon(IconIdx As Integer) As Bitmap
        'Gets a reference to the 17x21 iconset
        Get
            Return cCurrent.SmallIcon(IconIdx)
        End Get
    End Property

    Default ReadOnly Property LargeIcon(IconIdx As Integer) As Bitmap
        'Gets a reference to the specified 25x29 iconset
        Get
            Return cCurrent.LargeIcon(IconIdx)
        End Get
    End Property

    ReadOnly Property SmallIcon(Name As String) As Bitmap
        'Gets a reference to the 17x21 iconset
        Get
            Return cCurrent.SmallIcon(Name)
        End Get
    End Property

    Default ReadOnly Property LargeIcon(Name As String) As Bitmap
        'Gets a reference to the specified 25x29 iconset
        Get
            Return cCurrent.LargeIcon(Name)
        End Get
    End Property


    Public Sub SetCurrentSkin(SkinIndex As Integer)
        Try
            ' For a bad index, the previous skin is kept. It falls back to skin 1 only if no skin
            ' was set before.
            cCurrent = colSkins(SkinIndex)
        Catch ex As Exception

        End Try
        If cCurrent Is Nothing Then cCurrent = colSkins(1)

    End Sub


End Class
