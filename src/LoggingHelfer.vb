''' <summary>
''' Stellt die NLog-Konfiguration bereit (Logdatei je Tag im Ordner Logs neben dem Programm)
''' </summary>
Friend Module LoggingHelfer

    ''' <summary>
    ''' Die einmal gebaute Konfiguration
    ''' </summary>
    Private _Konfiguration As NLog.Config.LoggingConfiguration

    ''' <summary>
    ''' Gibt die Logging-Konfiguration zurück (wird beim ersten Aufruf gebaut)
    ''' </summary>
    Public Function BekommeKonfiguration() As NLog.Config.LoggingConfiguration
        If _Konfiguration Is Nothing Then
            Dim konfiguration As New NLog.Config.LoggingConfiguration
            Dim datei As New NLog.Targets.FileTarget("Datei") With {
                .FileName = "${basedir}/Logs/${shortdate}.log",
                .Layout = "${longdate} ${level:uppercase=true} ${logger} ${message}"
            }
            konfiguration.AddRule(NLog.LogLevel.Debug, NLog.LogLevel.Fatal, datei)
            _Konfiguration = konfiguration
        End If
        Return _Konfiguration
    End Function

End Module
