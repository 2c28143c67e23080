' Holds the one application-wide Settings instance that Settings.WriteSettingsFile saves.
Option Strict On
Option Explicit On

Module MainModule
    Public AppSettings As Settings = New Settings()
End Module
