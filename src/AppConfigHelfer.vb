''' <summary>
''' Liest und schreibt die globalen Einstellungen (appSettings) in der Konfigurationsdatei des Programms
''' </summary>
Friend Module AppConfigHelfer

    ''' <summary>
    ''' Speichert einen Logger
    ''' </summary>
    Private logger As NLog.Logger

    ''' <summary>
    ''' Startet das Logging
    ''' </summary>
    Private Sub Logging()
        NLog.LogManager.Configuration = LoggingHelfer.BekommeKonfiguration
        logger = NLog.LogManager.GetLogger("AppConfigHelfer")
    End Sub

    ''' <summary>
    ''' Die Konfigurationsdatei des laufenden Programms, einmal geöffnet; geschriebene Werte werden in ihr gespeichert
    ''' und sind danach auch zu lesen (ConfigurationManager.AppSettings behielte unter Mono die alten)
    ''' </summary>
    Private _Konfiguration As System.Configuration.Configuration

    Private Function ÖffneKonfiguration() As System.Configuration.Configuration
        If _Konfiguration Is Nothing Then
            _Konfiguration = System.Configuration.ConfigurationManager.OpenMappedExeConfiguration(New System.Configuration.ExeConfigurationFileMap With {.ExeConfigFilename = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile}, System.Configuration.ConfigurationUserLevel.None)
        End If
        Return _Konfiguration
    End Function

    ''' <summary>
    ''' Liest einen Wert aus den appSettings, Nothing wenn der Schlüssel fehlt
    ''' </summary>
    Public Function ReadConfigValue(key As String) As String
        Logging()
        Try
            Dim eintrag = ÖffneKonfiguration().AppSettings.Settings(key)
            Return If(eintrag Is Nothing, Nothing, eintrag.Value)
        Catch ex As Exception
            logger.Error($"Die Einstellung {key} konnte nicht gelesen werden.{Environment.NewLine}{ex.Message}")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Schreibt einen Wert in die appSettings (legt den Schlüssel an, wenn er fehlt)
    ''' </summary>
    Public Sub WriteConfigValue(key As String, value As String)
        Logging()
        Try
            Dim konfiguration = ÖffneKonfiguration()
            If konfiguration.AppSettings.Settings(key) Is Nothing Then
                konfiguration.AppSettings.Settings.Add(key, value)
            Else
                konfiguration.AppSettings.Settings(key).Value = value
            End If
            konfiguration.Save(System.Configuration.ConfigurationSaveMode.Modified)
        Catch ex As Exception
            logger.Error($"Die Einstellung {key} konnte nicht gespeichert werden.{Environment.NewLine}{ex.Message}")
        End Try
    End Sub

End Module
