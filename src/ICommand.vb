''' <summary>
''' コマンド周りの定義を書くクラス
''' </summary>
Public Interface ICommand
    ''' <summary>
    ''' システムコード
    ''' </summary>
    ''' <returns></returns>
    Property SystemCode() As Integer
    ''' <summary>
    ''' 実行するプロセスに何を指定するか
    ''' </summary>
    ''' <returns></returns>
    Property ExecProcess() As CollectControl.Process
    ''' <summary>
    ''' 新しいコマンドインスタンスかどうかを返す
    ''' </summary>
    ''' <returns></returns>
    Function IsNew() As Boolean
    ''' <summary>
    ''' データの追加処理
    ''' </summary>
    ''' <param name="Data"></param>
    ''' <param name="Len"></param>
    Sub Add(Data() As Byte, Len As Integer)
    ''' <summary>
    ''' コマンドの長さを返す
    ''' </summary>
    ''' <param name="Data"></param>
    ''' <param name="Pos"></param>
    ''' <returns></returns>
    Function CommandData(Data() As Byte, ByVal Pos As Integer) As Integer
End Interface
