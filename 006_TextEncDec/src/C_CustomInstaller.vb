Imports System.IO
Imports System.Configuration

''' <summary>
''' RunInstaller(True) lets installer tools find this class and call its Install, Commit, Rollback
''' and Uninstall overrides during setup.
''' </summary>
<System.ComponentModel.RunInstaller(True)> Public Class C_CustomInstaller
    Inherits System.Configuration.Install.Installer

    ''' <summary>
    ''' The base install runs first; then the appSettings section of the installed program's config
    ''' file is encrypted.
    ''' </summary>
    Public Overrides Sub Install(ByVal stateSaver As System.Collections.IDictionary)
        MyBase.Install(stateSaver)
        CryptographyAppConfig()
    End Sub

    '適切なアプリケーション構成ファイルに、暗号化されたセクションを追加します。
    Private Sub CryptographyAppConfig()
        '暗号化で使用するプロバイダ
        Dim pName As String = "DataProtectionConfigurationProvider"
        'App.configの場所を指定する
        Dim target As String = Context.Parameters("targetdir")
        ' targetdir and appname are joined without a separator, so targetdir must already end with
        ' a path separator before the executable name.
        Dim applicationName As String = Context.Parameters("appname")
        ' DataProtectionConfigurationProvider encrypts the section with Windows DPAPI, and the
        ' configuration system decrypts it again on read.
        Dim config As Configuration = ConfigurationManager.OpenExeConfiguration(target + applicationName)
        '暗号化したいセクション名を指定して取得する
        Dim section As ConfigurationSection = config.GetSection("appSettings")
        '暗号化
        section.SectionInformation.ProtectSection(pName)
        ' ForceSave makes Save write the section even though no setting changed; Full mode writes
        ' all properties.
        section.SectionInformation.ForceSave = True

        '設定を保存
        config.Save(ConfigurationSaveMode.Full)
    End Sub

    Public Overrides Sub Commit(ByVal savedState As System.Collections.IDictionary)
        MyBase.Commit(savedState)

    End Sub

    Public Overrides Sub Rollback(ByVal savedState As System.Collections.IDictionary)
        MyBase.Rollback(savedState)

    End Sub

    Public Overrides Sub Uninstall(ByVal savedState As System.Collections.IDictionary)
        MyBase.Uninstall(savedState)

        Dim tgPath As String
        ' Any exception during shortcut removal or the message is ignored, so Uninstall returns
        ' normally.
        Try
            tgPath = System.Environment.GetFolderPath(Environment.SpecialFolder.SendTo)
            ' The four SendTo shortcuts are removed together only when the first one exists;
            ' File.Delete does nothing for a missing file.
            If File.Exists(Path.Combine(tgPath, "暗号化.lnk")) Then
                File.Delete(Path.Combine(tgPath, "暗号化.lnk"))
                File.Delete(Path.Combine(tgPath, "復号化.lnk"))
                File.Delete(Path.Combine(tgPath, "暗号化P.lnk"))
                File.Delete(Path.Combine(tgPath, "復号化P.lnk"))
            End If
            tgPath = Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.Startup), "Ｑクリプト.lnk")
            If File.Exists(tgPath) Then File.Delete(tgPath)
            Dim frm As New F_AutoCloseMessage
            frm.StartPosition = FormStartPosition.CenterScreen
            frm.lblMessage.Text = "ご利用" & vbCrLf & "ありがとうございました。"
            frm.DURATION_TIME = 3000
            frm.ShowDialog()
        Catch ex As Exception

        End Try
    End Sub

End Class
