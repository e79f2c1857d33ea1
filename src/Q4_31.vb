' Holds only a logger named LQ431 and overrides nothing from Q4Base.
Option Explicit On

Imports Microsoft.Office.Interop
Imports log4net
Imports Microsoft.Office.Core

Public Class Q4_31
    Inherits Q4Base

    Private logger As ILog = LogManager.GetLogger("LQ431")

End Class
