Imports Microsoft.Win32

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class F_Main
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents txtNormal As System.Windows.Forms.TextBox
    Friend WithEvents txtEncrypted As System.Windows.Forms.TextBox
    Friend WithEvents btnEnc As System.Windows.Forms.Button
    Friend WithEvents btnDec As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnEditConfig As System.Windows.Forms.Button
    Friend WithEvents btnSelectKey As System.Windows.Forms.Button
    Friend WithEvents txtPublicKey As System.Windows.Forms.TextBox
    Friend WithEvents btnCopyToClip As System.Windows.Forms.Button
    Friend WithEvents btnPasteFromClip As System.Windows.Forms.Button
    Friend WithEvents ttpText As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoPersonal As System.Windows.Forms.RadioButton
    Friend WithEvents rdoPublic As System.Windows.Forms.RadioButton
    Friend WithEvents btnEditData As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlTextEdit As System.Windows.Forms.Panel
    Friend WithEvents rdoGroup As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents nfiTaskTray As System.Windows.Forms.NotifyIcon
    Friend WithEvents cmsTaskTray As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmEncClip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmDecClip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFourceExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmNoneClip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssSeparate3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmEncNow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmDecNow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dlgFileSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents rdoCommon As System.Windows.Forms.RadioButton
    Friend WithEvents btnOpenView As System.Windows.Forms.Button
    Friend WithEvents MenuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmMainFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmMainFile_Config As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmMainHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmMainFile_Exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmMainHelp_Guid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmMainHelp_Version As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmMainEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmMainEdit_ENC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmMainEdit_DEC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmMainEdit_EtxtToClip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmMainEdit_ClipToEtxt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnDecDrop As System.Windows.Forms.Button
    Friend WithEvents btnEncDrop As System.Windows.Forms.Button
    Friend WithEvents tsmMainView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmMainView_NML As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmMainView_DRP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmMainView_ZipView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmMainFile_GroupKey As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmMainView_Txt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssMainView_separate1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmMainView_VIEW As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmTTCrypt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmTTRSA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmTTRSAPublic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmTTRSAPersonal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmTTRSAGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmTTCommon As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmTTComAES As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmTTCom3DES As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmTTComDES As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssSeparate5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmMainHelp_Manual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmOpenWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssSeparate1 As ToolStripSeparator
    Friend WithEvents tsmAuthONOFF As ToolStripMenuItem
    Friend WithEvents tsmMainHelp_onlineManual As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents tsmEncNowPassword As ToolStripMenuItem
    Friend WithEvents tsmDecNowPassword As ToolStripMenuItem
    Friend WithEvents tsmEncZipView As ToolStripMenuItem
    Friend WithEvents tssSeparate2 As ToolStripSeparator
    Friend WithEvents tssSeparate4 As ToolStripSeparator
    Friend WithEvents tstCBDirect As ToolStripTextBox
    Friend WithEvents tsmIsCBDirectFilecopy As ToolStripMenuItem
    Friend WithEvents tssSeparate6 As ToolStripSeparator
    Friend WithEvents tsmOutPathChange As ToolStripMenuItem
    Friend WithEvents tsmOPCFix As ToolStripMenuItem
    Friend WithEvents tsmOPCSame As ToolStripMenuItem
    Friend WithEvents tsmOPCEvry As ToolStripMenuItem

    Dim _config As C_config
    Dim _keyList As C_keylist
    Dim _grpKey As C_GrpKeyManager

    Dim _IsFourceExit As Boolean

    Dim _IsDoingEncDec As Boolean

    Dim _TaskStatus As F_Main.TASK_STATUSID
    Dim _IsPassRequest As Boolean

    Dim _F_EncZipViewer As F_EncZipViewer


    Dim _CBFileDropList As System.Collections.Specialized.StringCollection
    Dim _CBOutFileDropList As System.Collections.Specialized.StringCollection

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
