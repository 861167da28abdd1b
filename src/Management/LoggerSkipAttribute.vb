' Marker attribute: Logger skips stack frames whose method or declaring type carries it when
' naming the caller.
Namespace Management
    ''' <summary>
    ''' Loggerの出力するログに、呼び出し元のクラス、メソッドの情報を追加する時に、
    ''' 省略できるクラス、メソッドの属性クラス
    ''' </summary>
    <AttributeUsage(AttributeTargets.All)> _
    Public Class LoggerSkipAttribute
        Inherits Attribute

        Public Sub New()

        End Sub

    End Class
End Namespace
