''' <summary>
''' Stores per-user settings in the registry and copies a sheet metal part's flat pattern size into
''' that part's user parameters. Both registry functions build the same path under
''' HKEY_CURRENT_USER\Software from the company, product, major version and title in the application
''' info. GetExtents fills the module-level strings and dbArea, and SetParams reads those fields, so
''' GetExtents must run first on the same document. Every call to GetExtents first clears the
''' earlier results.
''' </summary>
Module Main
    ' The flat pattern's extents that GetExtents leaves for Form1 and SetParams.
    Public strLength, strWidth, strArea, strUnits As String
    Public dbArea As Double

    ''' <summary>
    ''' Returns the value stored under strKey. When it is missing, strDefaultKeyValue is written
    ''' first and then read back, so the default is saved for later calls. If the registry throws,
    ''' the default is returned.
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
            ' GetValue returns Nothing both when the key is absent and when only the value is
            ' absent, so both cases take the default branch.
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
            keyValue = strDefaultKeyValue
        End Try

        Return keyValue

    End Function

    ''' <summary>
    ''' Returns strKeyValue whether or not the write succeeds. If the first SetValue throws, it
    ''' creates the key and tries again.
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

    ''' <summary>
    ''' Reads the flat pattern's extents of a sheet metal part in the document's length unit, rounded
    ''' to three decimals. For any other document, or a part without a flat pattern, strLength stays
    ''' empty.
    ''' </summary>
    Sub GetExtents(ByVal oDoc As Inventor.Document)

        ' These are cleared first, so extents from an earlier document never survive a call for a
        ' document that has none. Setting dbArea to Nothing makes it 0.
        strLength = Nothing
        strWidth = Nothing
        strArea = Nothing
        strUnits = Nothing
        dbArea = Nothing

        Try
            ' Late-bound, as in the save hook: a document without a component definition throws here.
            If CObj(oDoc).ComponentDefinition.Type = Inventor.ObjectTypeEnum.kSheetMetalComponentDefinitionObject Then
                Dim oSheetMetalDef As Inventor.SheetMetalComponentDefinition
                oSheetMetalDef = CObj(oDoc).ComponentDefinition

                If oSheetMetalDef.HasFlatPattern Then
                    Dim oUnits As Inventor.UnitsOfMeasure
                    oUnits = oDoc.UnitsOfMeasure
                    ' The flat pattern's extents are in database units (cm).
                    Dim dbLength, dbWidth As Double
                    ' Converts from centimetres to the document's length unit, so 10 cm becomes
                    ' 100 in a millimetre document.
                    dbLength = oUnits.ConvertUnits(oSheetMetalDef.FlatPattern.Length, Inventor.UnitsTypeEnum.kDatabaseLengthUnits, oUnits.LengthUnits)
                    dbWidth = oUnits.ConvertUnits(oSheetMetalDef.FlatPattern.Width, Inventor.UnitsTypeEnum.kDatabaseLengthUnits, oUnits.LengthUnits)

                    strUnits = oUnits.GetStringFromType(oUnits.LengthUnits)
                    strLength = Math.Round(dbLength, 3) & " " & strUnits
                    strWidth = Math.Round(dbWidth, 3) & " " & strUnits
                    ' The area uses the unrounded length and width. For example, 100.0004 ×
                    ' 50.0004 = 5000.06000016, which rounds to 5000.06.
                    dbArea = Math.Round(dbLength * dbWidth, 3)
                    ' The unit name gets "^2", giving an expression such as "5000.06 mm^2" that
                    ' Inventor can parse as an area.
                    strArea = dbArea & " " & strUnits & "^2"
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Writes the extents that GetExtents left into the user parameters FlatPatternLength,
    ''' FlatPatternWidth and FlatPatternArea, updating those that exist. Writes nothing without extents.
    ''' </summary>
    Sub SetParams(ByVal oDoc As Inventor.Document)

        ' In VB a string that is Nothing compares equal to "", so this also catches the case where
        ' GetExtents found no flat pattern.
        If strLength = "" Then
            Exit Sub
        End If

        Dim oUserParams As Inventor.UserParameters
        ' Late-bound, because Inventor.Document itself has no ComponentDefinition member.
        oUserParams = CObj(oDoc).ComponentDefinition.Parameters.UserParameters

        SetParam(oUserParams, "FlatPatternLength", strLength, strUnits)
        SetParam(oUserParams, "FlatPatternWidth", strWidth, strUnits)
        SetParam(oUserParams, "FlatPatternArea", strArea, strUnits & "^2")

    End Sub

    Sub SetParam(ByVal oUserParams As Inventor.UserParameters, ByVal strName As String, ByVal strExpression As String, ByVal strUnitsSpecifier As String)
        Try
            ' The expression carries its own unit, such as "100 mm", so an existing parameter is
            ' updated without changing its units. Item throws when no parameter has this name.
            oUserParams.Item(strName).Expression = strExpression
        Catch ex As Exception
            ' The part has no such parameter yet.
            oUserParams.AddByExpression(strName, strExpression, strUnitsSpecifier)
        End Try
    End Sub

End Module
