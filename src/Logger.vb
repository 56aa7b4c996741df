''' <summary>
''' Appends timestamped DEBUG and ERROR lines to App_Data/&lt;nombre&gt;.log under the web
''' application's root folder. The constructor creates that folder if it is missing.
''' </summary>
Public Class Logger

    Dim _strArchivo As String

    Public Sub New(ByVal nombre As String)
        Dim carpeta As String = Path.Combine(System.Web.HttpRuntime.AppDomainAppPath, "App_Data")
        Directory.CreateDirectory(carpeta)
        _strArchivo = Path.Combine(carpeta, nombre & ".log")
    End Sub

    Public Sub debug(ByVal texto As String)
        Escribe("DEBUG", texto)
    End Sub

    Public Sub errors(ByVal texto As String)
        Escribe("ERROR", texto)
    End Sub

    Private Sub Escribe(ByVal nivel As String, ByVal texto As String)
        ' Locking on the Logger type serializes writes from every instance in the process, so
        ' lines written at the same time do not interleave.
        SyncLock GetType(Logger)
            ' Each call opens, appends and closes the file, and stamps the line with local time on
            ' a 24-hour clock.
            File.AppendAllText(_strArchivo, Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & nivel & " " & texto & Environment.NewLine)
        End SyncLock
    End Sub

End Class
