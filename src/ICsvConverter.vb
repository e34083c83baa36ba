''' <summary>
''' CSV変換プラグインのインターフェース
''' </summary>
Public Interface ICsvConverter

    ''' <summary>プラグインのユニークなIDを表す文字列</summary>
    ReadOnly Property ID As String

    ''' <summary>変換元のファイルフォーマットの名称</summary>
    ReadOnly Property SourceFormatName As String

    ''' <summary>変換後のファイルフォーマットの名称</summary>
    ReadOnly Property OutputFormatName As String

    ''' <summary>
    ''' 指定したファイルが変換し対象のクラスかを返す。
    ''' </summary>
    ''' <param name="path">変換対象のファイルパス</param>
    ''' <returns>変換対象ならtrue、対象でないならfalse</returns>
    Function IsTargetFile(ByVal path As String) As Boolean

    ''' <summary>
    ''' ファイルの変換を行う。
    ''' </summary>
    ''' <param name="srcPath">変換元ファイルのパス</param>
    ''' <param name="outputPath">変換後ファイルの保存先パス</param>
    ''' <param name="logDirPath">ログファイル作成ディレクトリパス</param>
    ''' <param name="logBaseName">ログファイルベース名</param>
    ''' <returns>成功時は0、以外はエラーコード</returns>
    Function Convert(ByVal srcPath As String, ByVal outputPath As String, ByVal logDirPath As String, ByVal logBaseName As String) As Integer

End Interface
