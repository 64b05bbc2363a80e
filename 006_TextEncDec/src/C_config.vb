''' <summary>
''' システム設定クラス
''' </summary>
''' <remarks>
''' New() reads the settings of the current database (M_common.CONNECTION_STRING) and New(dbPath)
''' those of another database file. The settings are rows of T_CONFIG (CF_KEY = the member's name,
''' CF_VALUE = its value as text); a setting without a row, or a database without T_CONFIG, gives
''' the default. Passwords, the saved text and the private keys are stored encrypted.
''' </remarks>
Public Class C_config

#Region "列挙"
    ''' <summary>共通鍵の暗号化方式</summary>
    Public Enum FILEEDMODE
        ''' <summary>
        ''' FILEEDMODE values are saved by name through ToString and read back by name through
        ''' ReadEnum. Renaming a member makes an existing ED_METHOD row fall back to AES on load;
        ''' reordering members changes nothing stored.
        ''' </summary>
        AES
        DES
        TRPLDES
        PUBLICKEYEX
    End Enum

    ''' <summary>復号ファイルの出力先</summary>
    Public Enum OUTPUTTYPE
        ''' <summary>固定フォルダ(DECFILEEXPORTPATH)</summary>
        FIX
        ''' <summary>元ファイルと同じフォルダ</summary>
        SAME
        ''' <summary>毎回指定</summary>
        EVERYTIME
    End Enum

    ''' <summary>クリップボード直接処理モード</summary>
    Public Enum CLIP_DIRECTEX_MODE
        ''' <summary>
        ''' CLIPBOADDIRECTEX_MODE is stored by name in the same way. An unknown or renamed value
        ''' loads as NONE.
        ''' </summary>
        NONE
        AUTOENC
        AUTODEC
    End Enum

    ''' <summary>複数ファイルの処理方法</summary>
    Public Enum ED_FILES_TYPE
        ''' <summary>ファイルごと</summary>
        SELFFILE
        ''' <summary>フォルダごと</summary>
        SELFFOLDER
        ''' <summary>一つにまとめる</summary>
        PACKING
    End Enum

    ''' <summary>個人用秘密鍵の保存方式(C_EncDec の AES / DPAPI)</summary>
    Public Enum SAVE_MODE
        ''' <summary>
        ''' PRVKEY_SAVEMODE is read before STR_PER_PRVKEY in GetConfigFromTable, so PrvKeyMode
        ''' decrypts the key with the mode it was saved under.
        ''' </summary>
        AES
        DPAPI
    End Enum

    ''' <summary>スレッド数</summary>
    Public Enum THREAD_MODE
        ''' <summary>
        ''' A missing or undefined THREADMODE row loads as ONE_FIX, not AUTO.
        ''' </summary>
        AUTO
        ONE_FIX
        TWO_FIX
        FOUR_FIX
    End Enum
#End Region

#Region "定数"
    ''' <summary>設定テーブル</summary>
    Private Const TBL_CONFIG As String = "T_CONFIG"

    ''' <summary>システム共用鍵(公開鍵)。全インストール共通。</summary>
    Private Const SYS_PUBKEY As String = _
        "<RSAKeyValue><Modulus>ghtk688cGtUaU6l+XIwcYgdwQvamZ+wyM79wjDway0am1lmfwlANBhleM6ayZGyIcN" & _
        "A3RPz7xffeD9NigN+8zJDmI9c+AaMBgIQOZver1Z8xZpoBYJoG5gQEmhAV0nefAJHi1N9jmtipRhw6JWrT/+K+tD" & _
        "qBpmX8WcO5R84jcM3oXpGEAo/556htlkYYseZ5sNQoFmUnEaTq1STL9cDBSYI7LLitppRn5sj0uZzc+Q2CN8AuHn" & _
        "n+VhYRcmWZ5CXRkD1hX+LjFpBFdwCU+Q1X5yYAtP42FpE0NFsqJhdTirhYUjVEPs4fmVL6cMY90M8GNyaHBwM5oh" & _
        "Pg49k8eHqJsw==</Modulus><Exponent>AQAB</Exponent></RSAKeyValue>"

    ''' <summary>システム共用鍵(秘密鍵)。全インストール共通。</summary>
    Private Const SYS_PRVKEY As String = _
        "<RSAKeyValue><Modulus>ghtk688cGtUaU6l+XIwcYgdwQvamZ+wyM79wjDway0am1lmfwlANBhleM6ayZGyIcN" & _
        "A3RPz7xffeD9NigN+8zJDmI9c+AaMBgIQOZver1Z8xZpoBYJoG5gQEmhAV0nefAJHi1N9jmtipRhw6JWrT/+K+tD" & _
        "qBpmX8WcO5R84jcM3oXpGEAo/556htlkYYseZ5sNQoFmUnEaTq1STL9cDBSYI7LLitppRn5sj0uZzc+Q2CN8AuHn" & _
        "n+VhYRcmWZ5CXRkD1hX+LjFpBFdwCU+Q1X5yYAtP42FpE0NFsqJhdTirhYUjVEPs4fmVL6cMY90M8GNyaHBwM5oh" & _
        "Pg49k8eHqJsw==</Modulus><Exponent>AQAB</Exponent><P>6piqHNBY9Xns9ChO1ZJzLst8TW1zTaZo7O2J" & _
        "3Td5B0ZaheTQce2Pep2uc4TlvoBcA9eJ+M5qUKRKSKBLKps5bhDMVFl8YbVRFuyFAkxnh4hVC/UNgHfoPzEY5pLQ" & _
        "ASIwGGNEUGuKEFW153+RFzgpimBT06iJ0ml2T6PSW4WI30k=</P><Q>jfo7FFQeI8SfscNThrgmYmWoz6rLGRbD2" & _
        "CsODC57mmj7CyUQtqDAYIOUiAtqjldHzLUVHCZnLkAgmgRcqGEyADe1j3QbdNWDR/eDuQs1bdymvW658w80TeJx+" & _
        "ibWCnWtY+a+Q3qAEhr2EXaeIL+RDgw+61/pW0y9kJkHjJDqFRs=</Q><DP>FbiU554S3oevfNvOkM/Cgm6sz652o" & _
        "pXp2SYVQbpFJntJHmSVODc6taur315Kt1zDKEfoqnTSOy07A4Zz7zn4E0zS3mx6q8FSBMFZf2D7pPzmgvjpix+PD" & _
        "WrKV274e2Ji+Z8XUCrk2aZV9V1GXdQBZKKOoGZWfHjvT2hnrbmrdqE=</DP><DQ>SYW1pndRDFC8Kf/udytRpU7j" & _
        "tnbJqfph/MV/Bsvjcji/GCxflVN1jAVXm4Pd8Ew+gEGd5u/0Kr1GpLtxiDic/gPbX6hOt5gB3fjNG7w0NOo45ow6" & _
        "eyX6fgKv50zJNq1t1vgcuzDqtXWEy9JTXL4XTeEFjDokzATXfdPhVueMcNU=</DQ><InverseQ>MUFRtFC3p+hZ8" & _
        "81eluHFVNT73Im4IGoLgyQbShXuHZEmaK7ZBttW8dwQf6uSI61e4iAKmUeHFMyqkfKk4QObPSiQ4LV6j+6r5HVHF" & _
        "GVo9mbsW+PHS0rOg9agxIDQkt+7Md6qeDRiEY8JvtC8XE283yEbknQTXksIYlW2qv9sXqU=</InverseQ><D>XVI" & _
        "G1jisgPZ/Nqjo8LqylQGe3PkLLJk2/PUAZiWqVklr221XcMl4PfquHcAgTnWme7xtGDeY40tBZPqKucNBKT15RRX" & _
        "a7NOdfS+7INHe14+ioGQwPrjb39nb7yFAdcDFNGRvXZ6JVAS5jYcrkbEJNI3PmXgpjE+0bDI90CokM4D/YwhMO+9" & _
        "+HO3HDjb5KOL6FLNZ4CetZijzcEVhMCEKPcxxkCIj3d81VWwd5ih7bOvhusw3vzCTkNVm8b2AUK/ZDBeIHwlji0q" & _
        "QPLQ3zlrM3W4oVUFA1iKmyZt8PqMWJzQiBGNPJ6wUBjebkPGICUdk5JuRJJ7vXhVCgoW7YcDssQ==</D></RSAKe" & _
        "yValue>"
#End Region

#Region "変数"
    ''' <summary>読み書きするDBの接続文字列</summary>
    Private _conStr As String
    ''' <summary>New(dbPath) で指定されたDBファイル(現在のDBなら "")</summary>
    Private _dbPath As String

    ''' <summary>
    ''' An empty license key makes GetConfigFromTable switch the licensed options off. The key is
    ''' also part of the password for STR_GRP_PRVKEY and for the rows SaveGroupKey writes.
    ''' </summary>
    Private _licenseKey As String
    Private _password As String
    Private _notRequestPass As Boolean
    ''' <summary>
    ''' -1 means no key is selected. Load clamps anything below -1 to -1, and GetTableValues then
    ''' stores an empty group private key.
    ''' </summary>
    Private _selectKeyId As Integer
    Private _isUsePKeyCom As Boolean
    ''' <summary>
    ''' Load keeps only values in 1024–4096 and otherwise uses 2048. The setter does no check, so an
    ''' out-of-range value is saved and replaced only at the next load.
    ''' </summary>
    Private _cryptKeyLength As Integer
    Private _edMethod As FILEEDMODE
    Private _edFixedPassword As String
    Private _fileOutputType As OUTPUTTYPE
    Private _encFileExportPath As String
    Private _decFileExportPath As String
    Private _tempDirPath As String
    Private _dbBackupPath As String
    ''' <summary>
    ''' Load accepts 1 to 4194304 and otherwise uses 512.
    ''' </summary>
    Private _fileSizeThreshold As Long
    Private _threadMode As THREAD_MODE
    Private _isDeleteSourceFile As Boolean
    Private _isUseSendTo As Boolean
    Private _isInTaskTray As Boolean
    Private _notRequestPassCB As Boolean
    Private _clipboadDirectExMode As CLIP_DIRECTEX_MODE
    Private _isCBDirectFileCrypt As Boolean
    Private _isAutoKeySelect As Boolean
    Private _isCompress As Boolean
    Private _isDecompress As Boolean
    Private _isFolderCompress As Boolean
    Private _edFilesType As ED_FILES_TYPE
    Private _isRandomFileName As Boolean
    Private _arcPassword As String
    Private _selectArcName As String
    Private _saveText As String
    ''' <summary>
    ''' Unlike STR_PER_PRVKEY, the older private key is always encrypted with SECRET_PASSWORD in AES
    ''' mode, ignoring PRVKEY_SAVEMODE.
    ''' </summary>
    Private _perKeyPublic As String
    Private _perKeyPrivate As String
    Private _strPerPubKey As String
    Private _strPerPrvKey As String
    Private _prvKeySaveMode As SAVE_MODE
    ''' <summary>
    ''' Filled by load or by SetUsingId, and saved encrypted with SECRET_PASSWORD &amp; LICENSEKEY.
    ''' </summary>
    Private _strGrpPrvKey As String

    ''' <summary>ライセンスキー</summary>
    Public Property LICENSEKEY() As String
        Get
            Return _licenseKey
        End Get
        Set(ByVal value As String)
            ' If(value, "") keeps every string setting from being Nothing, so GetTableValues
            ' always has text to encrypt or write for every key.
            _licenseKey = If(value, "")
        End Set
    End Property

    ''' <summary>起動パスワード</summary>
    Public Property PASSWORD() As String
        Get
            Return _password
        End Get
        Set(ByVal value As String)
            _password = If(value, "")
        End Set
    End Property

    ''' <summary>起動時にパスワードを要求しない</summary>
    Public Property NOTREQUESTPASS() As Boolean
        Get
            Return _notRequestPass
        End Get
        Set(ByVal value As Boolean)
            _notRequestPass = value
        End Set
    End Property

    ''' <summary>選択中の鍵ID(T_PASSLIST.pl_id、-1は未選択)</summary>
    Public Property SELECTKEYID() As Integer
        Get
            Return _selectKeyId
        End Get
        Set(ByVal value As Integer)
            _selectKeyId = value
        End Set
    End Property

    ''' <summary>共通鍵を使用する</summary>
    Public Property IS_USE_PKEYCOM() As Boolean
        Get
            Return _isUsePKeyCom
        End Get
        Set(ByVal value As Boolean)
            _isUsePKeyCom = value
        End Set
    End Property

    ''' <summary>RSA鍵長(ビット、1024～4096)</summary>
    Public Property CRYPTKEYLENGTH() As Integer
        Get
            Return _cryptKeyLength
        End Get
        Set(ByVal value As Integer)
            ' No range check on set; GetConfigFromTable enforces 1024–4096 only when reading.
            _cryptKeyLength = value
        End Set
    End Property

    ''' <summary>共通鍵の暗号化方式</summary>
    Public Property ED_METHOD() As FILEEDMODE
        Get
            Return _edMethod
        End Get
        Set(ByVal value As FILEEDMODE)
            _edMethod = value
        End Set
    End Property

    ''' <summary>暗号化固定パスワード</summary>
    Public Property ED_FIXEDPASSWORD() As String
        Get
            Return _edFixedPassword
        End Get
        Set(ByVal value As String)
            _edFixedPassword = If(value, "")
        End Set
    End Property

    ''' <summary>復号ファイルの出力先種別</summary>
    Public Property FILEOUTPUTTYPE() As OUTPUTTYPE
        Get
            Return _fileOutputType
        End Get
        Set(ByVal value As OUTPUTTYPE)
            _fileOutputType = value
        End Set
    End Property

    ''' <summary>暗号化ファイルの出力先フォルダ</summary>
    Public Property ENCFILEEXPORTPATH() As String
        Get
            Return _encFileExportPath
        End Get
        Set(ByVal value As String)
            _encFileExportPath = If(value, "")
        End Set
    End Property

    ''' <summary>復号ファイルの出力先フォルダ</summary>
    Public Property DECFILEEXPORTPATH() As String
        Get
            Return _decFileExportPath
        End Get
        Set(ByVal value As String)
            _decFileExportPath = If(value, "")
        End Set
    End Property

    ''' <summary>一時フォルダ</summary>
    Public Property TEMPDIRPATH() As String
        Get
            Return _tempDirPath
        End Get
        Set(ByVal value As String)
            _tempDirPath = If(value, "")
        End Set
    End Property

    ''' <summary>DBバックアップ先フォルダ</summary>
    Public Property DBBACKUPPATH() As String
        Get
            Return _dbBackupPath
        End Get
        Set(ByVal value As String)
            _dbBackupPath = If(value, "")
        End Set
    End Property

    ''' <summary>複数スレッドで処理するファイルサイズの閾値(KB)</summary>
    Public Property FILESIZETHRESHOLD() As Long
        Get
            Return _fileSizeThreshold
        End Get
        Set(ByVal value As Long)
            ' Stored as given; 0 or negative values are replaced by 512 only on the next load.
            _fileSizeThreshold = value
        End Set
    End Property

    ''' <summary>スレッド数モード</summary>
    Public Property THREADMODE() As THREAD_MODE
        Get
            Return _threadMode
        End Get
        Set(ByVal value As THREAD_MODE)
            _threadMode = value
        End Set
    End Property

    ''' <summary>処理後に元ファイルを削除する</summary>
    Public Property IS_DELETESOURCEFILE() As Boolean
        Get
            Return _isDeleteSourceFile
        End Get
        Set(ByVal value As Boolean)
            _isDeleteSourceFile = value
        End Set
    End Property

    ''' <summary>「送る」メニューを使用する</summary>
    Public Property IS_USESENDTO() As Boolean
        Get
            Return _isUseSendTo
        End Get
        Set(ByVal value As Boolean)
            _isUseSendTo = value
        End Set
    End Property

    ''' <summary>閉じるときタスクトレイに格納する</summary>
    Public Property IS_INTASKTRAY() As Boolean
        Get
            Return _isInTaskTray
        End Get
        Set(ByVal value As Boolean)
            _isInTaskTray = value
        End Set
    End Property

    ''' <summary>クリップボード処理でパスワードを要求しない</summary>
    Public Property NOTREQUESTPASS_CB() As Boolean
        Get
            Return _notRequestPassCB
        End Get
        Set(ByVal value As Boolean)
            _notRequestPassCB = value
        End Set
    End Property

    ''' <summary>クリップボード直接処理モード</summary>
    Public Property CLIPBOADDIRECTEX_MODE() As CLIP_DIRECTEX_MODE
        Get
            Return _clipboadDirectExMode
        End Get
        Set(ByVal value As CLIP_DIRECTEX_MODE)
            _clipboadDirectExMode = value
        End Set
    End Property

    ''' <summary>クリップボード直接処理でファイルも暗号化する</summary>
    Public Property ISCBDIRECT_FILECRYPT() As Boolean
        Get
            Return _isCBDirectFileCrypt
        End Get
        Set(ByVal value As Boolean)
            _isCBDirectFileCrypt = value
        End Set
    End Property

    ''' <summary>復号時にグループ鍵を自動選択する</summary>
    Public Property IS_AUTOKEYSELECT() As Boolean
        Get
            Return _isAutoKeySelect
        End Get
        Set(ByVal value As Boolean)
            _isAutoKeySelect = value
        End Set
    End Property

    ''' <summary>暗号化前に圧縮する</summary>
    Public Property IS_COMPRESS() As Boolean
        Get
            Return _isCompress
        End Get
        Set(ByVal value As Boolean)
            _isCompress = value
        End Set
    End Property

    ''' <summary>復号後に解凍する</summary>
    Public Property IS_DECOMPRESS() As Boolean
        Get
            Return _isDecompress
        End Get
        Set(ByVal value As Boolean)
            _isDecompress = value
        End Set
    End Property

    ''' <summary>フォルダを圧縮して処理する</summary>
    Public Property IS_FOLDERCOMPRESS() As Boolean
        Get
            Return _isFolderCompress
        End Get
        Set(ByVal value As Boolean)
            _isFolderCompress = value
        End Set
    End Property

    ''' <summary>複数ファイルの処理方法</summary>
    Public Property EDFILES_TYPE() As ED_FILES_TYPE
        Get
            Return _edFilesType
        End Get
        Set(ByVal value As ED_FILES_TYPE)
            _edFilesType = value
        End Set
    End Property

    ''' <summary>暗号化ファイル名をランダムにする</summary>
    Public Property IS_RANDOMFILENAME() As Boolean
        Get
            Return _isRandomFileName
        End Get
        Set(ByVal value As Boolean)
            _isRandomFileName = value
        End Set
    End Property

    ''' <summary>解凍パスワード</summary>
    Public Property ARCPASSWORD() As String
        Get
            Return _arcPassword
        End Get
        Set(ByVal value As String)
            _arcPassword = If(value, "")
        End Set
    End Property

    ''' <summary>選択中のアーカイバ(M_ARCLIST.AC_PATH)</summary>
    Public Property SELECTARCNAME() As String
        Get
            Return _selectArcName
        End Get
        Set(ByVal value As String)
            _selectArcName = If(value, "")
        End Set
    End Property

    ''' <summary>保存された入力中の平文</summary>
    Public Property SAVE_TEXT() As String
        Get
            Return _saveText
        End Get
        Set(ByVal value As String)
            _saveText = If(value, "")
        End Set
    End Property

    ''' <summary>旧版の個人用公開鍵</summary>
    Public Property PER_KEY_PUBLIC() As String
        Get
            Return _perKeyPublic
        End Get
        Set(ByVal value As String)
            _perKeyPublic = If(value, "")
        End Set
    End Property

    ''' <summary>旧版の個人用秘密鍵</summary>
    Public Property PER_KEY_PRIVATE() As String
        Get
            Return _perKeyPrivate
        End Get
        Set(ByVal value As String)
            _perKeyPrivate = If(value, "")
        End Set
    End Property

    ''' <summary>個人用公開鍵(XML)</summary>
    Public Property STR_PER_PUBKEY() As String
        Get
            Return _strPerPubKey
        End Get
        Set(ByVal value As String)
            _strPerPubKey = If(value, "")
        End Set
    End Property

    ''' <summary>個人用秘密鍵(XML)</summary>
    Public Property STR_PER_PRVKEY() As String
        Get
            Return _strPerPrvKey
        End Get
        Set(ByVal value As String)
            _strPerPrvKey = If(value, "")
        End Set
    End Property

    ''' <summary>個人用秘密鍵の保存方式</summary>
    Public Property PRVKEY_SAVEMODE() As SAVE_MODE
        Get
            Return _prvKeySaveMode
        End Get
        Set(ByVal value As SAVE_MODE)
            _prvKeySaveMode = value
        End Set
    End Property

    ''' <summary>選択中のグループ鍵の秘密鍵(XML)</summary>
    Public Property STR_GRP_PRVKEY() As String
        Get
            Return _strGrpPrvKey
        End Get
        Set(ByVal value As String)
            _strGrpPrvKey = If(value, "")
        End Set
    End Property

#End Region

#Region "プロパティ(読み取り専用)"
    ''' <summary>システム共用鍵(公開鍵 XML)</summary>
    Public ReadOnly Property STR_SYS_PUBKEY() As String
        Get
            ' Every instance returns the same constant, and it is never written to T_CONFIG.
            Return SYS_PUBKEY
        End Get
    End Property

    ''' <summary>システム共用鍵(秘密鍵 XML)</summary>
    Public ReadOnly Property STR_SYS_PRVKEY() As String
        Get
            Return SYS_PRVKEY
        End Get
    End Property
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' 現在のDBから設定を読み込む
    ''' </summary>
    Sub New()
        ' Loading runs inside the constructor, so every property holds either its stored value or
        ' its default once New returns.
        _conStr = CONNECTION_STRING
        _dbPath = ""
        GetConfigFromTable()
    End Sub

    ''' <summary>
    ''' 指定したDBファイル(旧バージョンのDB等)から設定を読み込む
    ''' </summary>
    ''' <param name="dbPath">DBファイルのフルパス</param>
    ''' <remarks>Tables and settings that an older database lacks give the defaults.</remarks>
    Sub New(ByVal dbPath As String)
        ' The other file's connection string is the current one with NOWDBFILE replaced by dbPath,
        ' so all other connection options are kept. If NOWDBFILE does not occur in the string, the
        ' current database is read.
        _conStr = CONNECTION_STRING.Replace(NOWDBFILE, dbPath)
        ' A non-empty _dbPath makes SetUsingId and SaveGroupKey open the key classes on this same
        ' file.
        _dbPath = dbPath
        GetConfigFromTable()
    End Sub
#End Region

#Region "メソッド"
    ''' <summary>
    ''' 全設定をテーブルに書き込む
    ''' </summary>
    Public Sub SetConfigToTable()
        ' Nothing selects every key GetTableValues produces. Missing rows are inserted, so a first
        ' save creates the whole table content.
        WriteValues(Nothing)
    End Sub

    ''' <summary>
    ''' 保存テキスト(SAVE_TEXT)を書き込む
    ''' </summary>
    Public Sub SetText()
        ' Every single-setting writer still builds and encrypts the full dictionary, but only the
        ' named row is updated.
        WriteValues(New String() {"SAVE_TEXT"})
    End Sub

    ''' <summary>
    ''' クリップボード直接処理モード(CLIPBOADDIRECTEX_MODE)を書き込む
    ''' </summary>
    Public Sub SetCBDirectMode()
        WriteValues(New String() {"CLIPBOADDIRECTEX_MODE"})
    End Sub

    ''' <summary>
    ''' クリップボード直接処理のファイル暗号化(ISCBDIRECT_FILECRYPT)を書き込む
    ''' </summary>
    Public Sub SetCBDirect_FileCrypt()
        WriteValues(New String() {"ISCBDIRECT_FILECRYPT"})
    End Sub

    ''' <summary>
    ''' 選択中の鍵(SELECTKEYID)のグループ秘密鍵を STR_GRP_PRVKEY に取得する
    ''' </summary>
    ''' <remarks>
    ''' Call it after setting SELECTKEYID. A key without a T_GRPKEY row, or one that cannot be
    ''' decrypted, leaves STR_GRP_PRVKEY "". It is saved by SetConfigToTable.
    ''' </remarks>
    Public Sub SetUsingId()
        Try
            Dim grp As C_GrpKeyManager
            ' The key manager is opened on the same database this instance was loaded from.
            If _dbPath = "" Then
                grp = New C_GrpKeyManager()
            Else
                grp = New C_GrpKeyManager(_dbPath)
            End If
            ' The license key is handed over before the lookup, so the group key is read under
            ' this configuration's license.
            grp.LICENSEKEY = _licenseKey
            grp.GetGrpKeyId(_selectKeyId.ToString())
            ' A Nothing result becomes "", and any exception in the block also leaves "". Neither
            ' case is saved until SetConfigToTable or ClearGroupKey runs.
            _strGrpPrvKey = If(grp.GrpPrivateKey, "")
        Catch ex As Exception
            _strGrpPrvKey = ""
        End Try
    End Sub

    ''' <summary>
    ''' グループ鍵(公開鍵と秘密鍵の組)を登録する
    ''' </summary>
    ''' <param name="comment">鍵の説明</param>
    ''' <param name="publicKey">公開鍵(XML)</param>
    ''' <param name="privateKey">秘密鍵(XML)</param>
    ''' <returns>成否</returns>
    ''' <remarks>
    ''' Group keys belong to the licensed version: without LICENSEKEY nothing is stored. The public
    ''' key goes to T_PASSLIST and the private key to T_GRPKEY, both encrypted with
    ''' SECRET_PASSWORD &amp; LICENSEKEY, the password C_keylist and C_GrpKeyManager try first.
    ''' Both rows are read back through those classes before True is returned.
    ''' </remarks>
    Public Function SaveGroupKey(ByVal comment As String, ByVal publicKey As String, ByVal privateKey As String) As Boolean
        Try
            ' Returns False without touching the database when unlicensed or when either key is
            ' Nothing or "".
            If _licenseKey = "" Then Return False
            If publicKey Is Nothing OrElse publicKey = "" OrElse privateKey Is Nothing OrElse privateKey = "" Then Return False

            ' This is the same password GetTableValues uses for STR_GRP_PRVKEY, so one license key
            ' covers both the config row and the key tables.
            Dim keyPass As String = SECRET_PASSWORD & _licenseKey
            Dim keyList As C_keylist
            Dim grp As C_GrpKeyManager
            If _dbPath = "" Then
                keyList = New C_keylist()
                grp = New C_GrpKeyManager()
            Else
                keyList = New C_keylist(_dbPath)
                grp = New C_GrpKeyManager(_dbPath)
            End If
            keyList.LICENSEKEY = _licenseKey
            grp.LICENSEKEY = _licenseKey

            '公開鍵 → T_PASSLIST
            Dim plId As String = ""
            ' plId is read after InsertKey as the id of the new T_PASSLIST row.
            If Not keyList.InsertKey(If(comment, ""), C_EncDec.EncryptString(publicKey, keyPass, C_EncDec.EDMODE.AES), plId) Then Return False
            ' CInt throws for a non-numeric plId, and the Catch below turns that into False.
            keyList.SELECTID = CInt(plId)
            ' The row is read back and compared with the plain public key. A mismatch returns
            ' False, and no row is removed on this path.
            If keyList.SELECTED_KEY <> publicKey Then Return False

            '秘密鍵 → T_GRPKEY
            grp.InsertGKey(C_EncDec.EncryptString(privateKey, keyPass, C_EncDec.EDMODE.AES), CInt(plId))
            ' InsertGKey's outcome is judged only by this read-back, not by a return value.
            grp.GetGrpKeyId(plId)
            ' True only when the decrypted private key equals the one passed in, character for
            ' character.
            Return grp.GrpPrivateKey = privateKey
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' グループ鍵の秘密鍵(STR_GRP_PRVKEY)を消去する
    ''' </summary>
    Public Sub ClearGroupKey()
        ' "" passes through Encrypt unchanged, so the stored row becomes "" and loads back as "".
        _strGrpPrvKey = ""
        WriteValues(New String() {"STR_GRP_PRVKEY"})
    End Sub
#End Region

#Region "内部処理"
    ''' <summary>
    ''' 設定テーブルを読み込み、各設定に値を入れる
    ''' </summary>
    Private Sub GetConfigFromTable()
        ' vals maps CF_KEY to CF_VALUE. If CF_KEY repeats, the later row overwrites the earlier
        ' one, and null cells become "" through Null2Space.
        Dim vals As New Dictionary(Of String, String)
        Dim dbc As New GarvaNex.Common.TcDbClassLite(_conStr, "")
        ' SelectData gives Nothing when the table is missing (an older database): every setting
        ' then takes its default.
        Dim ds As DataSet = dbc.SelectData("SELECT CF_KEY, CF_VALUE FROM " & TBL_CONFIG)
        ' With no DataSet or no table, vals stays empty and every Read* call below returns its
        ' default.
        If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
            For Each row As DataRow In ds.Tables(0).Rows
                vals(C_StringConverter.Null2Space(row(0))) = C_StringConverter.Null2Space(row(1))
            Next
        End If

        ' LICENSEKEY and PRVKEY_SAVEMODE come first: the keys below are decrypted with them.
        _licenseKey = Decrypt(ReadText(vals, "LICENSEKEY", ""), SECRET_PASSWORD)
        ' This must stay ahead of the STR_PER_PRVKEY line, because PrvKeyMode reads
        ' _prvKeySaveMode.
        _prvKeySaveMode = ReadEnum(vals, "PRVKEY_SAVEMODE", SAVE_MODE.AES)

        _password = Decrypt(ReadText(vals, "PASSWORD", ""), DEF_PASS)
        _notRequestPass = ReadBool(vals, "NOTREQUESTPASS", False)
        _selectKeyId = ReadInt(vals, "SELECTKEYID", -1)
        ' For example, -5 becomes -1, while 0 and above are kept as stored.
        If _selectKeyId < -1 Then _selectKeyId = -1
        _isUsePKeyCom = ReadBool(vals, "IS_USE_PKEYCOM", True)
        _cryptKeyLength = ReadInt(vals, "CRYPTKEYLENGTH", 2048)
        ' For example, 512 becomes 2048, and 3072 is kept.
        If _cryptKeyLength < 1024 OrElse _cryptKeyLength > 4096 Then _cryptKeyLength = 2048
        _edMethod = ReadEnum(vals, "ED_METHOD", FILEEDMODE.AES)
        _edFixedPassword = Decrypt(ReadText(vals, "ED_FIXEDPASSWORD", ""), DEF_PASS)
        ' A missing row makes decrypted files go next to their source.
        _fileOutputType = ReadEnum(vals, "FILEOUTPUTTYPE", OUTPUTTYPE.SAME)
        ' The folders fall back to the ones the settings dialog offers.
        _encFileExportPath = ReadText(vals, "ENCFILEEXPORTPATH", System.IO.Path.Combine(Application.StartupPath, "FILES"))
        _decFileExportPath = ReadText(vals, "DECFILEEXPORTPATH", System.IO.Path.Combine(Application.StartupPath, "FILES"))
        _tempDirPath = ReadText(vals, "TEMPDIRPATH", System.IO.Path.Combine(Application.StartupPath, "TEMP"))
        _dbBackupPath = ReadText(vals, "DBBACKUPPATH", "")
        _fileSizeThreshold = ReadLong(vals, "FILESIZETHRESHOLD", 512)
        ' For example, 0 becomes 512 and 4194305 becomes 512, while 4194304 is kept.
        If _fileSizeThreshold <= 0 OrElse _fileSizeThreshold > 4194304 Then _fileSizeThreshold = 512
        _threadMode = ReadEnum(vals, "THREADMODE", THREAD_MODE.ONE_FIX)
        _isDeleteSourceFile = ReadBool(vals, "IS_DELETESOURCEFILE", False)
        _isUseSendTo = ReadBool(vals, "IS_USESENDTO", False)
        _isInTaskTray = ReadBool(vals, "IS_INTASKTRAY", False)
        _notRequestPassCB = ReadBool(vals, "NOTREQUESTPASS_CB", False)
        _clipboadDirectExMode = ReadEnum(vals, "CLIPBOADDIRECTEX_MODE", CLIP_DIRECTEX_MODE.NONE)
        _isCBDirectFileCrypt = ReadBool(vals, "ISCBDIRECT_FILECRYPT", False)
        _isAutoKeySelect = ReadBool(vals, "IS_AUTOKEYSELECT", False)
        _isCompress = ReadBool(vals, "IS_COMPRESS", False)
        _isDecompress = ReadBool(vals, "IS_DECOMPRESS", False)
        _isFolderCompress = ReadBool(vals, "IS_FOLDERCOMPRESS", False)
        _edFilesType = ReadEnum(vals, "EDFILES_TYPE", ED_FILES_TYPE.SELFFILE)
        _isRandomFileName = ReadBool(vals, "IS_RANDOMFILENAME", False)
        _arcPassword = Decrypt(ReadText(vals, "ARCPASSWORD", ""), DEF_PASS)
        _selectArcName = ReadText(vals, "SELECTARCNAME", "")
        _saveText = Decrypt(ReadText(vals, "SAVE_TEXT", ""), DEF_PASS)
        _perKeyPublic = ReadText(vals, "PER_KEY_PUBLIC", "")
        _perKeyPrivate = Decrypt(ReadText(vals, "PER_KEY_PRIVATE", ""), SECRET_PASSWORD)
        _strPerPubKey = ReadText(vals, "STR_PER_PUBKEY", "")
        ' Uses the save mode loaded above, so an AES-stored key read as DPAPI, or the reverse,
        ' fails in Decrypt and yields "".
        _strPerPrvKey = Decrypt(ReadText(vals, "STR_PER_PRVKEY", ""), SECRET_PASSWORD, PrvKeyMode())
        ' This depends on _licenseKey from the first line. A changed or missing license key makes
        ' this decrypt to "".
        _strGrpPrvKey = Decrypt(ReadText(vals, "STR_GRP_PRVKEY", ""), SECRET_PASSWORD & _licenseKey)

        ' ライセンスキーがなければ、保存されていてもライセンス版のオプションは無効
        If _licenseKey = "" Then
            _isAutoKeySelect = False
            _isCompress = False
            _isDecompress = False
            _isFolderCompress = False
            _isRandomFileName = False
            _edFilesType = ED_FILES_TYPE.SELFFILE
            _selectArcName = ""
        End If
    End Sub

    ''' <summary>
    ''' 各設定を保存用の文字列にする
    ''' </summary>
    Private Function GetTableValues() As Dictionary(Of String, String)
        Dim vals As New Dictionary(Of String, String)
        ' Each key here must use the same password and mode as in GetConfigFromTable; otherwise
        ' the value reads back as "" through Decrypt.
        vals("LICENSEKEY") = Encrypt(_licenseKey, SECRET_PASSWORD)
        ' Enums are written by member name, which is what ReadEnum parses back.
        vals("PRVKEY_SAVEMODE") = _prvKeySaveMode.ToString()
        vals("PASSWORD") = Encrypt(_password, DEF_PASS)
        ' Boolean.ToString gives "True" or "False", which Boolean.TryParse reads back.
        vals("NOTREQUESTPASS") = _notRequestPass.ToString()
        ' Invariant culture matches the parsing in ReadInt and ReadLong.
        vals("SELECTKEYID") = _selectKeyId.ToString(System.Globalization.CultureInfo.InvariantCulture)
        vals("IS_USE_PKEYCOM") = _isUsePKeyCom.ToString()
        vals("CRYPTKEYLENGTH") = _cryptKeyLength.ToString(System.Globalization.CultureInfo.InvariantCulture)
        vals("ED_METHOD") = _edMethod.ToString()
        vals("ED_FIXEDPASSWORD") = Encrypt(_edFixedPassword, DEF_PASS)
        vals("FILEOUTPUTTYPE") = _fileOutputType.ToString()
        vals("ENCFILEEXPORTPATH") = _encFileExportPath
        vals("DECFILEEXPORTPATH") = _decFileExportPath
        vals("TEMPDIRPATH") = _tempDirPath
        vals("DBBACKUPPATH") = _dbBackupPath
        vals("FILESIZETHRESHOLD") = _fileSizeThreshold.ToString(System.Globalization.CultureInfo.InvariantCulture)
        vals("THREADMODE") = _threadMode.ToString()
        vals("IS_DELETESOURCEFILE") = _isDeleteSourceFile.ToString()
        vals("IS_USESENDTO") = _isUseSendTo.ToString()
        vals("IS_INTASKTRAY") = _isInTaskTray.ToString()
        vals("NOTREQUESTPASS_CB") = _notRequestPassCB.ToString()
        vals("CLIPBOADDIRECTEX_MODE") = _clipboadDirectExMode.ToString()
        vals("ISCBDIRECT_FILECRYPT") = _isCBDirectFileCrypt.ToString()
        vals("IS_AUTOKEYSELECT") = _isAutoKeySelect.ToString()
        vals("IS_COMPRESS") = _isCompress.ToString()
        vals("IS_DECOMPRESS") = _isDecompress.ToString()
        vals("IS_FOLDERCOMPRESS") = _isFolderCompress.ToString()
        vals("EDFILES_TYPE") = _edFilesType.ToString()
        vals("IS_RANDOMFILENAME") = _isRandomFileName.ToString()
        vals("ARCPASSWORD") = Encrypt(_arcPassword, DEF_PASS)
        vals("SELECTARCNAME") = _selectArcName
        vals("SAVE_TEXT") = Encrypt(_saveText, DEF_PASS)
        vals("PER_KEY_PUBLIC") = _perKeyPublic
        vals("PER_KEY_PRIVATE") = Encrypt(_perKeyPrivate, SECRET_PASSWORD)
        vals("STR_PER_PUBKEY") = _strPerPubKey
        ' Uses the same PrvKeyMode as the read side, so changing PRVKEY_SAVEMODE and saving
        ' re-encrypts the key in the new mode.
        vals("STR_PER_PRVKEY") = Encrypt(_strPerPrvKey, SECRET_PASSWORD, PrvKeyMode())
        ' With no key selected (e.g. the key in use was deleted) no group private key is kept.
        vals("STR_GRP_PRVKEY") = Encrypt(If(_selectKeyId = -1, "", _strGrpPrvKey), SECRET_PASSWORD & _licenseKey)
        Return vals
    End Function

    ''' <summary>
    ''' 設定をテーブルに書き込む(一つのトランザクション)
    ''' </summary>
    ''' <param name="keys">書き込む設定名(Nothing なら全設定)</param>
    Private Sub WriteValues(ByVal keys As String())
        Dim vals As Dictionary(Of String, String) = GetTableValues()
        ' A key absent from vals throws KeyNotFoundException in the loop, which rolls back the
        ' whole write.
        If keys Is Nothing Then keys = vals.Keys.ToArray()

        Using con As New SqlServerCe.SqlCeConnection(_conStr)
            con.Open()
            ' All listed keys are written in one transaction, so either every row changes or none
            ' does.
            Dim trn As SqlServerCe.SqlCeTransaction = con.BeginTransaction()
            Try
                For Each key As String In keys
                    Dim cmd As New SqlServerCe.SqlCeCommand("UPDATE " & TBL_CONFIG & " SET CF_VALUE = @CF_VALUE WHERE CF_KEY = @CF_KEY", con, trn)
                    AddParameter(cmd, "@CF_KEY", key)
                    AddParameter(cmd, "@CF_VALUE", vals(key))
                    ' An UPDATE that touches no row means the key is new, so the same command is
                    ' reused as an INSERT. If duplicate rows exist for a key, the UPDATE changes
                    ' all of them.
                    If cmd.ExecuteNonQuery() = 0 Then
                        cmd.CommandText = "INSERT INTO " & TBL_CONFIG & " (CF_KEY, CF_VALUE) VALUES (@CF_KEY, @CF_VALUE)"
                        cmd.ExecuteNonQuery()
                    End If
                Next
                trn.Commit()
            Catch ex As Exception
                ' After rollback the exception is rethrown unchanged, so callers of the Set
                ' methods see the database error.
                trn.Rollback()
                Throw
            End Try
        End Using
    End Sub

    Private Shared Sub AddParameter(ByVal cmd As SqlServerCe.SqlCeCommand, ByVal name As String, ByVal value As String)
        ' Parameters are created by the command, named explicitly and typed as String, so every
        ' CF_VALUE is stored as text.
        Dim prm As System.Data.Common.DbParameter = cmd.CreateParameter()
        prm.ParameterName = name
        prm.DbType = DbType.String
        prm.Value = value
        cmd.Parameters.Add(prm)
    End Sub

    ''' <summary>個人用秘密鍵の暗号化モード</summary>
    Private Function PrvKeyMode() As C_EncDec.EDMODE
        ' Only DPAPI maps to a different C_EncDec mode; every other SAVE_MODE uses AES.
        If _prvKeySaveMode = SAVE_MODE.DPAPI Then Return C_EncDec.EDMODE.DPAPI
        Return C_EncDec.EDMODE.AES
    End Function

    Private Shared Function Encrypt(ByVal value As String, ByVal key As String, Optional ByVal mode As C_EncDec.EDMODE = C_EncDec.EDMODE.AES) As String
        ' "" is stored as "" without encryption, so an empty setting loads back through ReadText's
        ' default.
        If value = "" Then Return ""
        Return C_EncDec.EncryptString(value, key, mode)
    End Function

    ''' <summary>復号できない値は "" を返す</summary>
    Private Shared Function Decrypt(ByVal value As String, ByVal key As String, Optional ByVal mode As C_EncDec.EDMODE = C_EncDec.EDMODE.AES) As String
        ' Any failure (wrong password, bad Base64, mismatched mode) yields "". A damaged encrypted
        ' setting therefore loads as empty instead of stopping the constructor.
        If value = "" Then Return ""
        Try
            Return C_EncDec.DecryptString(value, key, mode)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>未設定・空の値は既定値を返す</summary>
    Private Shared Function ReadText(ByVal vals As Dictionary(Of String, String), ByVal key As String, ByVal def As String) As String
        ' An empty stored value also counts as unset. For example, a saved empty ENCFILEEXPORTPATH
        ' comes back as StartupPath\FILES.
        If vals.ContainsKey(key) AndAlso vals(key) <> "" Then Return vals(key)
        Return def
    End Function

    Private Shared Function ReadBool(ByVal vals As Dictionary(Of String, String), ByVal key As String, ByVal def As Boolean) As Boolean
        Dim ret As Boolean
        ' Boolean.TryParse ignores case, so "true" works, but "1" is rejected and gives the
        ' default.
        If vals.ContainsKey(key) AndAlso Boolean.TryParse(vals(key), ret) Then Return ret
        Return def
    End Function

    Private Shared Function ReadInt(ByVal vals As Dictionary(Of String, String), ByVal key As String, ByVal def As Integer) As Integer
        Dim ret As Integer
        ' NumberStyles.Integer allows surrounding spaces and a sign. "2,048" or a value beyond
        ' Integer range fails and gives the default.
        If vals.ContainsKey(key) AndAlso Integer.TryParse(vals(key), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, ret) Then Return ret
        Return def
    End Function

    Private Shared Function ReadLong(ByVal vals As Dictionary(Of String, String), ByVal key As String, ByVal def As Long) As Long
        Dim ret As Long
        ' The same rules as ReadInt apply, with a Long range.
        If vals.ContainsKey(key) AndAlso Long.TryParse(vals(key), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, ret) Then Return ret
        Return def
    End Function

    Private Shared Function ReadEnum(Of T As Structure)(ByVal vals As Dictionary(Of String, String), ByVal key As String, ByVal def As T) As T
        Dim ret As T
        ' Enum.TryParse is case-sensitive here and also accepts numeric text. IsDefined then
        ' rejects numbers with no member, so "7" for THREADMODE gives ONE_FIX.
        If vals.ContainsKey(key) AndAlso [Enum].TryParse(vals(key), ret) AndAlso [Enum].IsDefined(GetType(T), ret) Then Return ret
        Return def
    End Function
#End Region

End Class
