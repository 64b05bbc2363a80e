' Stand-in for the Windows Script Host shortcut (IWshRuntimeLibrary.IWshShortcut), which is COM
' and cannot be had here. Save writes a plain text file in the .desktop style at the shortcut's
' path instead of a Windows .lnk file.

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
            Dim exec As String = """" & Escape(TargetPath) & """"
            If Not String.IsNullOrEmpty(Arguments) Then
                exec &= " " & Arguments
            End If

            Dim text As New System.Text.StringBuilder()
            text.Append("[Desktop Entry]").Append(vbLf)
            text.Append("Type=Application").Append(vbLf)
            text.Append("Name=").Append(OneLine(System.IO.Path.GetFileNameWithoutExtension(_fullName))).Append(vbLf)
            text.Append("Comment=").Append(OneLine(Description)).Append(vbLf)
            text.Append("Exec=").Append(OneLine(exec)).Append(vbLf)
            text.Append("Path=").Append(OneLine(WorkingDirectory)).Append(vbLf)
            text.Append("Icon=").Append(OneLine(IconLocation)).Append(vbLf)
            text.Append("X-WindowStyle=").Append(WindowStyle.ToString(System.Globalization.CultureInfo.InvariantCulture)).Append(vbLf)

            System.IO.File.WriteAllText(_fullName, text.ToString(), New System.Text.UTF8Encoding(False))
        End Sub

        ''' <summary>Escapes what a quoted Exec argument may not hold bare.</summary>
        Private Shared Function Escape(ByVal value As String) As String
            Dim s As String = If(value, "")
            s = s.Replace("\", "\\").Replace("""", "\""").Replace("`", "\`").Replace("$", "\$")
            Return s
        End Function

        ''' <summary>A value of a .desktop line: line breaks become \n.</summary>
        Private Shared Function OneLine(ByVal value As String) As String
            Return If(value, "").Replace(vbCrLf, "\n").Replace(vbCr, "\n").Replace(vbLf, "\n")
        End Function

    End Class

End Namespace
