''' <summary>
''' An empty public class that declares no fields, methods or behaviour.
''' </summary>
Public Class MysqlDataDispose

End Class
