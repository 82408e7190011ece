' Replacement for the maker's LibLorbetoWin library: the update check. Written from its callers in
' yPlay2. The addresses come from cWWW (setting UpdateServer); the update file is fetched from the
' folder of the details page, e.g. http://host/yPlay2.htm -> http://host/yPlay2Upd.exe.
Imports LibLorbetoWin.Globals

Namespace LibLorbetoWin

    Public Class frmUpdater
        Inherits Form

        Public Event NewVersionAvailable(VersionString As String)
        Public Event Finished()
        Public Event Status(Message As String)
        Public Event InstallFile(SaveToFolder As String, UpdateFilename As String)

        Private mSettingsFile As String
        Private mNoAutoCheck As Boolean

        ''' <summary>
        ''' SettingsFile is the file the program's settings (cSettings) are saved to; NoAutoCheck is
        ''' used while the setting NoAutoCheck has never been set.
        ''' </summary>
        Public Sub New(SettingsFile As String, NoAutoCheck As Boolean)
            mSettingsFile = SettingsFile
            mNoAutoCheck = NoAutoCheck
        End Sub

        Public ReadOnly Property NoAutoCheck As Boolean
            Get
                Return cSettings.sGet("NoAutoCheck", mNoAutoCheck)
            End Get
        End Property

        ''' <summary>
        ''' True when the last check (setting LastUpdateCheck) was a day or more ago or never
        ''' happened; it then records now as the last check and saves the settings.
        ''' </summary>
        Public Function DoCheckNow() As Boolean
            Dim LastCheck As Date
            If Date.TryParse(CStr(cSettings.sGet("LastUpdateCheck", "")), Globalization.CultureInfo.InvariantCulture,
                             Globalization.DateTimeStyles.None, LastCheck) AndAlso Now.Subtract(LastCheck).TotalDays < 1 Then
                Return False
            End If
            cSettings.sSet("LastUpdateCheck", Now.ToString("s"))
            cSettings.SaveSettings(mSettingsFile)
            Return True
        End Function

        ''' <summary>
        ''' Reads the version number at VerLink (its first line). When it is newer than
        ''' CurrentVersion the user is asked, unless SuppressForm, whether to download it; on yes
        ''' the update file is saved into DataPath and InstallFile raised. Every outcome is raised
        ''' as Status, and also shown in a message box unless SuppressForm. Finished ends it all.
        ''' </summary>
        Public Sub CheckForUpdate(SuppressForm As Boolean, VerLink As String, DetailLink As String, UpdateFilename As String,
                                  DataPath As String, CurrentVersion As String, ProductName As String)
            Try
                If VerLink = "" Then
                    Report("No update server is set, so there is no update check.", SuppressForm, ProductName)
                Else
                    RaiseEvent Status("Checking for a new version of " & ProductName)
                    Using Web As New Net.WebClient
                        Dim NewVersion As New Version(Web.DownloadString(VerLink).Split(vbLf.ToCharArray)(0).Trim)
                        If NewVersion <= New Version(CurrentVersion) Then
                            Report(ProductName & " " & CurrentVersion & " is the latest version.", SuppressForm, ProductName)
                        Else
                            RaiseEvent NewVersionAvailable(NewVersion.ToString)
                            RaiseEvent Status("Version " & NewVersion.ToString & " of " & ProductName & " is available.")
                            If Not SuppressForm AndAlso MsgBox("Version " & NewVersion.ToString & " of " & ProductName &
                                  " is available (you have " & CurrentVersion & "). Download it now?", MsgBoxStyle.YesNo, ProductName) = MsgBoxResult.Yes Then
                                Dim Source As String = DetailLink.Substring(0, DetailLink.LastIndexOf("/") + 1) & UpdateFilename
                                RaiseEvent Status("Downloading " & Source)
                                Web.DownloadFile(Source, IO.Path.Combine(DataPath, UpdateFilename))
                                RaiseEvent InstallFile(DataPath, UpdateFilename)
                                Report("The update has been downloaded and is installed when you quit " & ProductName & ".", SuppressForm, ProductName)
                            End If
                        End If
                    End Using
                End If
            Catch ex As Exception
                Report("The update check failed: " & ex.Message, SuppressForm, ProductName)
            End Try
            RaiseEvent Finished()
        End Sub

        Private Sub Report(Message As String, SuppressForm As Boolean, Title As String)
            RaiseEvent Status(Message)
            If Not SuppressForm Then MsgBox(Message, MsgBoxStyle.OkOnly, Title)
        End Sub

    End Class

End Namespace
