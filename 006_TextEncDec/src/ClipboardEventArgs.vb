''' <summary>
''' byteイベントのデータ定義クラス
''' </summary>
''' <remarks></remarks>
Public Class ClipboardEventArgs
    Inherits EventArgs
    ''' <summary>
    ''' Exactly one field carries data: the string constructor sets the list to Nothing, and the
    ''' list constructor sets the text to "".
    ''' </summary>
    Private m_text As String
    Private m_FileDropList As Specialized.StringCollection

    ReadOnly Property [Text]() As String
        Get
            Return m_text
        End Get
    End Property

    Public Sub New(ByVal str As String)
        m_text = str
        m_FileDropList = Nothing
    End Sub

    ''' <summary>
    ''' ファイルドロップ情報を取得します。
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    ReadOnly Property FileDropList() As Specialized.StringCollection
        Get
            Return m_FileDropList
        End Get
    End Property

    ''' <summary>
    ''' Handlers can test FileDropList for Nothing to tell a file drop from a text event.
    ''' </summary>
    Public Sub New(ByVal fdl As Specialized.StringCollection)
        m_FileDropList = fdl
        m_text = ""
    End Sub
End Class
