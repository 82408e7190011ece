' Shows a modal dialog for picking the font name and size of a named item, stored in settings
' under that name plus "FontSize" or "FontName". ChooseFont loads the stored values into the
' combos, then shows the dialog. Apply and OK save the choices and raise SetFont. OK and Cancel
' hide the form.
Option Strict Off
Option Explicit On

Imports LibLorbetoWin
Imports LibLorbetoWin.Globals

Friend Class frmPickFont
	
	''' <summary>
	''' Key prefix set by ChooseFont; if unset, saves fall back to bare "FontSize"/"FontName" keys.
	''' </summary>
	Private mvarItemName As String
    ''' <summary>
    ''' Carries no data; handlers must read the new values from settings.
    ''' </summary>
    Event SetFont()

    Public Sub ChooseFont(ItemName As String)
        Dim FontSize As String
        Dim FontName As String
        Dim i As Integer

        mvarItemName = ItemName

        ' For item "Editor" the keys are "EditorFontSize" and "EditorFontName", defaulting to 10
        ' and Segoe UI.
        FontSize = Globals.cSettings.sGet(ItemName & "FontSize", "10")
        FontName = Globals.cSettings.sGet(ItemName & "FontName", "Segoe UI")

        cmbFontSize.Text = FontSize

        ' If no entry matches, the selection is left unchanged.
        For i = 0 To cmbFontName.Items.Count - 1
            If Globals.cText.StringsEqual(cmbFontName.Items.Item(i), FontName) Then
                cmbFontName.SelectedIndex = i

                Exit For
            End If
        Next i

        ' Blocks until a button hides the form.
        Me.ShowDialog()
    End Sub

    Private Sub cmdApply_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdApply.Click
        SaveCurrentFont()
        RaiseEvent SetFont()
    End Sub

    Private Sub cmdCancel_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' Hiding rather than closing keeps the instance for later ChooseFont calls.
        Me.Hide()
        Application.DoEvents()
    End Sub

    Private Sub cmdOk_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdOK.Click
        SaveCurrentFont()
        RaiseEvent SetFont()
        Me.Hide()
        Application.DoEvents()
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Icon = frmMain.Icon

        Globals.cLang.TranslateForm(Me)

        Dim i As Integer

        'Add the font sizes
        cmbFontSize.Items.Clear()

        ' Adds thirteen sizes as text.
        For i = 6 To 18
            cmbFontSize.Items.Add(CStr(i))
        Next i

        'Add the Names
        cmbFontName.Items.Clear()

        cmbFontName.Items.Add("Arial")
        cmbFontName.Items.Add("Courier")
        cmbFontName.Items.Add("Georgia")
        cmbFontName.Items.Add("MS Sans Serif")
        ' Segoe UI is listed only from Vista on, so the default name matches nothing on older
        ' systems.
        If cOSInfo.IsVistaorGreater Then
            cmbFontName.Items.Add("Segoe UI")
        End If
        cmbFontName.Items.Add("Times New Roman")
        cmbFontName.Items.Add("Verdana")
    End Sub

    Private Sub SaveCurrentFont()
        Globals.cSettings.sSet(mvarItemName & "FontSize", cmbFontSize.Text)
        ' With no name selected the stored name is kept.
        If cmbFontName.Text <> "" Then Globals.cSettings.sSet(mvarItemName & "FontName", cmbFontName.Text)
    End Sub

    Private Sub frmPickFont_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
