' Declares only a named logger and overrides no marking logic.
Imports System.Windows.Forms
Imports log4net

Public Class Q2_03
    Inherits Q2Base

    Private logger As ILog = log4net.LogManager.GetLogger("LQ203")


End Class
