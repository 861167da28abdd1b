Imports SyoukanH.Management

Namespace Management
''' <summary>
''' 例外が発生した際、例外発生時の情報を error.log に記録するクラス
''' <para>ExceptionInfoで取得できる、ほぼすべての情報を記録している(中には記録できないものもある)</para>
''' <para> ※記録できない情報については、"INFOACCESS_EXCEPTION"(情報の取得時に例外発生) または "PERMISSION_DENIED"(権限不足)と記録される</para>
''' </summary>
<LoggerSkipAttribute()> _
Public Class Logger
    ' 補足:
    ' フレームワークに存在するSystem.Diagnostics.Switch/TraceSwitchもあるが、それとは関係ない

    ' ログに記録するオブジェクトをメッセージに変換する時に
    ' 例外が発生した場合に使用する文字列
    Private Const canootConvertString As String = "(Cannot Convert Message To String)"


    ''' <summary>
    ''' 例外発生時の情報をログに書き込む
    ''' <para>ExceptionInfoで取得できる、ほぼすべての情報を記録している(中には記録できないものもある)</para>
    ''' <para> ※記録できない情報については、</para>
    ''' <para>"INFOACCESS_EXCEPTION"(情報の取得時に例外発生) または "PERMISSION_DENIED"(権限不足)と記録される</para>
    ''' </summary>
    ''' <param name="exception">発生した例外クラス</param>
    Public Sub Fatal(ByVal exception As Exception)
        ' Always writes the full report, with no level check or filtering.
        Me.LogFatalString(ExceptionInfo.Get(exception))
    End Sub

    ' Contract: 指定された文字列をログに書き込む
    ' Arguments:
    '   exceptionString [String]  IN: 例外情報文字列
    '       <PRE>
    '           不変条件:
    '           - null以外である
    '       </PRE>
    ' Return: 無し 
    ' Signal: 無し
    Protected Sub LogFatalString(ByVal exceptionString As String)

        ' 以下の処理を行い、ログに出力する
        ' CrLfを一旦Lfに変換
        exceptionString = Replace(exceptionString, vbCrLf, vbLf)
        ' 改行文字をCrLfに統一
        exceptionString = Replace(exceptionString, vbLf, vbCrLf)

        Dim sb As New System.Text.StringBuilder()
        sb.Length = 0

        ' No line break follows the header, because the report text starts with its own blank
        ' line.
        sb.Append(String.Format("{0} {1}", Me.getClassAndMethodName(), "例外を捕捉しました。"))
        sb.Append(exceptionString)


        ' Appends to error.log in the application folder and creates the file if it is
        ' missing. The trailing CRLF separates entries.
        My.Computer.FileSystem.WriteAllText( _
               My.Application.Info.DirectoryPath & "\error.log", _
               sb.ToString & vbCrLf, _
               True)


    End Sub

    ' Contract: オブジェクトを文字列に変換する
    ' Arguments:
    '   message  [Object]  IN (任意): メッセージオブジェクト
    ' Return: [String] 文字列
    ' Signal: なし 

    Private Function convertToString(ByVal message As Object) As String
        ' A Nothing message throws NullReferenceException here, so it gets the placeholder
        ' text.
        Try
            Return message.ToString()

        Catch ex As Exception
            Return Logger.canootConvertString
        End Try
    End Function

    ' Contract: 呼び出し元のメソッドのクラス名とメソッド名を取得する
    ' Arguments: なし
    ' Return: [String] "クラス名.メソッド名"の文字列
    ' Signal: なし
    Private Function getClassAndMethodName() As String
        Dim trace As New System.Diagnostics.StackTrace(False)

        ' 最も実行位置に近いログを書き込んでいる層を見つける
        Dim frame As System.Diagnostics.StackFrame = Nothing

        ' Picks the first frame where neither the method nor its declaring type carries
        ' LoggerSkipAttribute, which passes over Logger's own frames. If every frame is
        ' marked, the last frame is used.
        For frameIndex As Integer = 0 To trace.FrameCount - 1
            frame = trace.GetFrame(frameIndex)

            If (frame.GetMethod().GetCustomAttributes(GetType(LoggerSkipAttribute), True).Length = 0) _
            AndAlso (frame.GetMethod().DeclaringType.GetCustomAttributes(GetType(LoggerSkipAttribute), True).Length = 0) Then
                Exit For
            End If
        Next

        Dim className As String
        ' If frame is still Nothing, as with zero frames, these Trys fall back to placeholder
        ' names.
        Try
            className = frame.GetMethod().DeclaringType.Name
        Catch ex As Exception
            className = "(Cannot Get ClassName)"
        End Try

        Dim methodName As String
        Try
            methodName = frame.GetMethod().Name
        Catch ex As Exception
            methodName = "(Cannot Get MethodName)"
        End Try

        Dim classAndMethodName As String = String.Format("{0}.{1}", className, methodName)

        Return classAndMethodName
    End Function

End Class
End Namespace
