Namespace LibLorbeto
    Public Class clsCollection(Of T)
    End Class
    Public Class clsSettings
    End Class
    Public Class clsFileType
    End Class
    Namespace cColours
        Public Module modColours
        End Module
    End Namespace
    Namespace SJFile
        Public Class clsFile
        End Class
    End Namespace
End Namespace
Namespace LibLorbetoWin
    Public Class frmUpdater
        Inherits Form
        Public Event NewVersionAvailable(VersionString As String)
        Public Event Finished()
        Public Event Status(Message As String)
        Public Event InstallFile(SaveToFolder As String, UpdateFilename As String)
    End Class
    Public Class clsProgress
    End Class
    Public Class clsFormSubs
    End Class
    Public Class frmAbout
        Inherits Form
    End Class
    Public Class frmSetFontSize
        Inherits Form
    End Class
    Public Class frmSplash
        Inherits Form
    End Class
    Public Module cSubs
    End Module
    Namespace Globals
        Public Module modGlobals
        End Module
    End Namespace
    Namespace App
        Public Module App
        End Module
    End Namespace
End Namespace
Namespace LibLorbetoControls.CustomControls
    Public Class SJList
        Inherits UserControl
        Public Event SelectedIndexChanged(sender As Object, e As EventArgs)
        Public Event ItemDrag(sender As Object, e As EventArgs)
    End Class
    Public Class clsRow
    End Class
    Public Class clsCell
    End Class
    Public Class clsDragDrop
    End Class
    Public Module modGridGlobals
    End Module
End Namespace
