''' <summary>
''' The manager of a project's XML configuration that ConfigFileEventArgs carries to its handlers
''' (ConfigFileEventArgs.MC1). Nothing in the program reads anything from it.
''' </summary>
Public Class Mc1ProjectXmlConfigManager
End Class
