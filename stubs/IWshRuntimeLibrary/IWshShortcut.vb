' Stand-in for the Windows Script Host shortcut (IWshRuntimeLibrary.IWshShortcut), which is COM
' and cannot be had here. Save writes a plain text file in the .desktop style at the shortcut's
' path instead of a Windows .lnk file, its icon path written with this system's separator.

Namespace IWshRuntimeLibrary

    ''' <summary>A shortcut as WshShellClass.CreateShortcut gives it.</summary>
    Public Interface IWshShortcut
        ''' <summary>The program the shortcut starts.</summary>
        Property TargetPath As String
        ''' <summary>The command-line arguments given to the program.</summary>
        Property Arguments As String
        ''' <summary>The folder the program starts in.</summary>
        Property WorkingDirectory As String
        ''' <summary>The window style as in WSH: 1 normal, 3 maximized, 7 minimized.</summary>
        Property WindowStyle As Integer
        ''' <summary>The comment shown for the shortcut.</summary>
        Property Description As String
        ''' <summary>The icon file (WSH allows ",index" after it).</summary>
        Property IconLocation As String
        ''' <summary>Writes the shortcut file at its path, replacing one that is there.</summary>
        Sub Save()
    End Interface

    Friend NotInheritable Class WshShortcut
        Implements IWshShortcut

        Private ReadOnly _fullName As String

        Friend Sub New(ByVal fullName As String)
            _fullName = fullName
        End Sub

        Public Property TargetPath As String = "" Implements IWshShortcut.TargetPath
        Public Property Arguments As String = "" Implements IWshShortcut.Arguments
        Public Property WorkingDirectory As String = "" Implements IWshShortcut.WorkingDirectory
        Public Property WindowStyle As Integer = 1 Implements IWshShortcut.WindowStyle
        Public Property Description As String = "" Implements IWshShortcut.Description
        Public Property IconLocation As String = "" Implements IWshShortcut.IconLocation

        Public Sub Save() Implements IWshShortcut.Save
            Dim text As New System.Text.StringBuilder()
            text.Append("[Desktop Entry]").Append(vbLf)
            text.Append("Type=Application").Append(vbLf)
            text.Append("Name=").Append(System.IO.Path.GetFileNameWithoutExtension(_fullName)).Append(vbLf)
            text.Append("Comment=").Append(Description).Append(vbLf)
            text.Append("Exec=""").Append(TargetPath).Append("""")
            If Not String.IsNullOrEmpty(Arguments) Then text.Append(" ").Append(Arguments)
            text.Append(vbLf)
            text.Append("Path=").Append(WorkingDirectory).Append(vbLf)
            text.Append("Icon=").Append(IconLocation.Replace("\"c, System.IO.Path.DirectorySeparatorChar)).Append(vbLf)
            text.Append("X-WindowStyle=").Append(WindowStyle).Append(vbLf)

            System.IO.File.WriteAllText(_fullName, text.ToString(), New System.Text.UTF8Encoding(False))
        End Sub

    End Class

End Namespace
