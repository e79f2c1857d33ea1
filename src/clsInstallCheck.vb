' Starts Word through late-bound COM to read its version and install folder, logs whether the
' install looks like a Store or desktop build along with its build details, and reports whether
' the version equals clsMos._OfficeVersion. instatllCheck is the only public entry point, and
' IsOfficeStore decides which of the two detail routines runs. The helpers only write to the log
' and catch their own exceptions, so they cannot change the returned result. The Finally block
' quits and releases any Word instance that was created.
Imports log4net
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports System.Text
Imports System.Runtime.CompilerServices

Public MustInherit Class clsInstallCheck

    Public Shared Function instatllCheck() As Boolean

        Dim logger As ILog = log4net.LogManager.GetLogger("LC02")
        Dim objApp As Object = Nothing

        Try

            ' Late binding means no Office reference is needed at build time. If Word is not
            ' registered, the exception is caught below and the method returns False.
            objApp = CreateObject("Word.Application")

            Dim ver As String = objApp.Version.ToString()
            Dim path As String = objApp.Path.ToString()
            logger.Info("Office-Ver:" + ver)

            'MSI or Office Store Check
            If IsOfficeStore(path) Then
                OfficeStoreDetailCheck(ver, path)
            Else
                OfficeDeskTopDetailCheck()
            End If

            ''我司软件支持的office版本
            If CDbl(ver) = CDec(clsMos._OfficeVersion) Then
                Return True
            End If

        Catch ex As Exception
            logger.Warn("OfficeVer Not Get:" + ex.ToString())
            Return False
        Finally
            ' Finally runs even after the Return statements above, so a started Word process is
            ' quit and its COM reference released on every exit path.
            If objApp IsNot Nothing Then
                objApp.Quit
                Marshal.ReleaseComObject(objApp)
            End If
            objApp = Nothing
        End Try

        Return False

    End Function

    Private Shared Function IsOfficeStore(path As String) As Boolean

        Dim logger As ILog = log4net.LogManager.GetLogger("LC02")
        Dim IsStoreEdition As Boolean = False

        Try

            Dim WindowsApps As String = "WindowsApps"
            Dim InstallType As String = "Desktop"
            ' A path containing WindowsApps is treated as a Store install. The match is
            ' case-sensitive.
            If path.Contains(WindowsApps) Then
                InstallType = "Store"
                IsStoreEdition = True
            End If

            logger.InfoFormat("Office-Type: {0}", InstallType)

        Catch ex As Exception
            logger.Warn("Office-Type: Not Get")
        End Try


        Return IsStoreEdition

    End Function

    Private Shared Sub OfficeStoreDetailCheck(ver As String, path As String)

        Dim logger As ILog = log4net.LogManager.GetLogger("LC02")
        Dim BuiildNo As New StringBuilder

        Try
            Dim filePath As String = "Microsoft.Office.Desktop"
            Dim version As Integer = path.IndexOf(filePath)
            If version >= 0 Then
                Dim subVersion As String = path.Substring(version)
                Dim items() As String = subVersion.Split(".")
                If items.Length >= 6 Then
                    BuiildNo.Append(ver)
                    BuiildNo.Append(".")
                    BuiildNo.Append(items(4))
                    BuiildNo.Append(".")
                    BuiildNo.Append(items(5))
                End If
            End If

            ' An empty builder means the marker was absent or the tail had fewer than six
            ' dot-separated parts.
            If String.IsNullOrEmpty(BuiildNo.ToString()) Then
                logger.Warn("Office-Detail: Not Get")
                Exit Sub
            End If

            logger.Info("Office-BuiildNo: " + BuiildNo.ToString())

        Catch ex As Exception
            logger.Warn("Office-Detail: Not Get")
        End Try

    End Sub

    Private Shared Sub OfficeDeskTopDetailCheck()
        Dim logger As ILog = log4net.LogManager.GetLogger("LC02")
        Try
            Dim BuildNo As String = String.Empty, ProductReleaseIds As String = String.Empty
            ' The 64-bit registry view is read first.
            Dim regKey As Microsoft.Win32.RegistryKey = _
            Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, _
                                                     Microsoft.Win32.RegistryView.Registry64)
            regKey = regKey.OpenSubKey("SOFTWARE\Microsoft\Office\ClickToRun\Configuration")
            If regKey IsNot Nothing Then

                ' The "" defaults turn missing values into empty strings rather than Nothing.
                BuildNo = regKey.GetValue("ClientVersionToReport", "").ToString()
                ProductReleaseIds = regKey.GetValue("ProductReleaseIds", "").ToString()

                regKey.Close()
            End If
            ' If either value is empty, the WOW6432Node key under the 32-bit view is read next,
            ' and its values replace both.
            If String.IsNullOrEmpty(BuildNo) OrElse String.IsNullOrEmpty(ProductReleaseIds) Then

                Dim regKey32 As Microsoft.Win32.RegistryKey = _
                Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, _
                                                         Microsoft.Win32.RegistryView.Registry32)
                regKey32 = regKey32.OpenSubKey("SOFTWARE\WOW6432Node\Microsoft\Office\ClickToRun\Configuration")
                If regKey32 IsNot Nothing Then

                    BuildNo = regKey32.GetValue("ClientVersionToReport", "").ToString()
                    ProductReleaseIds = regKey32.GetValue("ProductReleaseIds", "").ToString()

                    regKey32.Close()
                End If

            End If

            ' These lines log even when both values are still empty.
            logger.Info("Office-BuiildNo: " + BuildNo)
            logger.Info("Office-Product: " + ProductReleaseIds)

        Catch ex As Exception
            logger.Warn("Office-Detail: Not Get")
        End Try
    End Sub


End Class
