Module Main
    ''' <summary>
    ''' Settings live under HKCU\Software\Company\Product\Major\Title, so each major version keeps
    ''' its own values. A value that is missing is first written with the default and then read
    ''' back.
    ''' </summary>
    Function Reg_R(ByVal strKey As String, ByVal strDefaultKeyValue As String) As String

        Dim CompanyName As String
        CompanyName = My.Application.Info.CompanyName
        Dim AppProductName As String
        AppProductName = My.Application.Info.ProductName
        Dim AppTitle As String
        AppTitle = My.Application.Info.Title
        Dim AppVer, AppVers As String
        AppVer = My.Application.Info.Version.ToString
        AppVers = AppVer.Split(".")(0)

        Dim keyValue As String = Nothing

        Try
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\" & CompanyName & "\" & AppProductName & "\" & AppVers & "\" & AppTitle, strKey, Nothing) Is Nothing Then
                Try
                    My.Computer.Registry.CurrentUser.CreateSubKey("Software\" & CompanyName & "\" & AppProductName & "\" & AppVers & "\" & AppTitle)
                Catch ex1 As Exception
                End Try
                Try
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\" & CompanyName & "\" & AppProductName & "\" & AppVers & "\" & AppTitle, strKey, strDefaultKeyValue)
                    keyValue = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\" & CompanyName & "\" & AppProductName & "\" & AppVers & "\" & AppTitle, strKey, Nothing)
                Catch ex2 As Exception

                End Try
            Else
                keyValue = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\" & CompanyName & "\" & AppProductName & "\" & AppVers & "\" & AppTitle, strKey, Nothing)
            End If
        Catch ex As Exception
            ' Only failures in the outer lookup fall back to the default.
            keyvalue = strDefaultKeyValue
        End Try

        Return keyValue

    End Function

    ''' <summary>
    ''' Always returns the value passed in, whether or not it was stored.
    ''' </summary>
    Function Reg_W(ByVal strKey As String, ByVal strKeyValue As String) As String

        Dim CompanyName As String
        CompanyName = My.Application.Info.CompanyName
        Dim AppProductName As String
        AppProductName = My.Application.Info.ProductName
        Dim AppTitle As String
        AppTitle = My.Application.Info.Title
        Dim AppVer, AppVers As String
        AppVer = My.Application.Info.Version.ToString
        AppVers = AppVer.Split(".")(0)

        Try
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\" & CompanyName & "\" & AppProductName & "\" & AppVers & "\" & AppTitle, strKey, strKeyValue)
        Catch ex As Exception
            ' Only after a failed write is the key created and the write retried.
            Try
                If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\" & CompanyName & "\" & AppProductName & "\" & AppVers & "\" & AppTitle, strKey, Nothing) Is Nothing Then
                    Try
                        My.Computer.Registry.CurrentUser.CreateSubKey("Software\" & CompanyName & "\" & AppProductName & "\" & AppVers & "\" & AppTitle)
                    Catch
                    End Try
                    Try
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\" & CompanyName & "\" & AppProductName & "\" & AppVers & "\" & AppTitle, strKey, strKeyValue)
                    Catch
                    End Try
                Else
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\" & CompanyName & "\" & AppProductName & "\" & AppVers & "\" & AppTitle, strKey, strKeyValue)
                End If
            Catch
            End Try

            Return strKeyValue
        End Try
        Return strKeyValue
    End Function

End Module
