Imports System.IO
Imports ADODB
Imports VSLangProj
Imports System.Resources

Module modResXUtil

    ' Exportiert alle Eintraege in die Local.*.resx fuer alle Sprachen
    Sub ExportToResx_AllStr_AllLang()
        ExportToResx_AllStr_SelLang(CurrentProject.Languages)
    End Sub

    ' Exportiert alle Eintraege in der Local.*.resx fuer jedes selektierte Language-File
    Sub ExportToResx_AllStr_SelLang(ByVal SelectedLanguages As ICollection)
        Dim SrcCn As ADODB.Connection = CurrentProject.Pdb
        Dim SqlStmt As String = "SELECT T.*, I.SourceCodeString " & _
            "  FROM GeneralTexts T, " & _
            "               GeneralIDs   I" & _
            "          WHERE T.StringID = I.StringID "
        Dim SrcRs As ADODB.Recordset
        Dim MyCi As MyCultureInfo
        Dim Lcid As Integer
        Dim OrgText As String
        Dim UnescapedText As String

        Dim ProjectFileName As String
        Dim ProjectDirectory As String

        ' Resourcen aus DB-Eintraegen generieren
        ' Suchen der resourcen
        SrcRs = SrcCn.Execute(SqlStmt)

        ProjectFileName = CurrentProject.Project.FullName
        ProjectDirectory = Path.GetDirectoryName(ProjectFileName)

        ' Select the original language
        Dim OrigFileName As String
        Dim BaseFileName As String
        OrigFileName = "MultiLang.ResX"
        BaseFileName = ProjectDirectory & "\" & OrigFileName
        SrcRs.Filter = "LanguageID = " & CurrentProject.OriginalLanguageID

        If SrcRs.RecordCount > 0 Then
            ' Files erzeugen
            Dim ResWriter As IResourceWriter = New ResXResourceWriter(BaseFileName)
            ' Auflistung generieren
            Dim StringId As Integer
            Dim NewId As String
            Dim Pit As EnvDTE.ProjectItem
            While Not SrcRs.EOF
                StringId = SrcRs.Fields("StringID").Value
                NewId = Convert.ToString(StringId)
                OrgText = Convert.ToString(SrcRs.Fields("LanguageText").Value)
                Select Case CurrentProject.Project.Kind
                    Case "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}"
                        If SrcRs.Fields("SourceCodeString").Value Then
                            UnescapedText = UnEscapeCPP(OrgText)
                        Else
                            UnescapedText = OrgText
                        End If
                    Case "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}"
                        If SrcRs.Fields("SourceCodeString").Value Then
                            UnescapedText = UnEscapeCS(OrgText)
                        Else
                            UnescapedText = OrgText
                        End If
                    Case Else
                        ' cannot happen
                        UnescapedText = OrgText
                End Select
                ResWriter.AddResource(NewId, UnescapedText)
                SrcRs.MoveNext()
            End While
            ' und schliessen
            ResWriter.Generate()
            ResWriter.Close()
            ' Checken ob das .resx-File schon im Project enthalten ist. Falls nicht adden
            Pit = GetPit(OrigFileName)
            If Pit Is Nothing Then
                ' Ein neuer Eintrag, zuf√ºgen
                If CurrentProject.Project.Kind = "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}" Then
                    ' Wir d√ºrfen keine C++ Resource-Files in Project adden, weil sonst immer der ResourceCompiler
                    ' getriggert wird, obwohl die Dateien laengst aktuell sind
                    ' Deshalb adden die Dateien an das Include-File MlString.h ????
                    ' Reicht auch nur am Anfang eines Projektes, spaeter werden neue Ergebnise eh wieder
                    ' korrekt kompiliert

                    Dim p1 As EnvDTE.ProjectItem
                    p1 = GetPit("MlString.h")
                    Pit = p1.ProjectItems.AddFromFile(BaseFileName)
                Else
                    ' C#-Projekte
                    Pit = CurrentProject.Project.ProjectItems.AddFromFile(BaseFileName)
                    Pit.Properties.Item("BuildAction").Value = prjBuildAction.prjBuildActionEmbeddedResource
                End If
            End If
        End If

        ' Resourcen fuer die ausgewaehlten Sprachen:
        For Each MyCi In SelectedLanguages
            OrigFileName = "MultiLang." & MyCi.CultureInfo.Name & ".ResX"
            BaseFileName = ProjectDirectory & "\" & OrigFileName
            ' Files erzeugen
            Dim ResWriter As IResourceWriter = New ResXResourceWriter(BaseFileName)
            ' Auflistung generieren
            Lcid = MyCi.CultureInfo.LCID
            SrcRs.Filter = "LanguageID = " & Lcid
            If SrcRs.RecordCount > 0 Then
                Dim StringId As Integer
                Dim NewId As String
                Dim Pit As EnvDTE.ProjectItem
                While Not SrcRs.EOF
                    StringId = SrcRs.Fields("StringID").Value
                    NewId = Convert.ToString(StringId)
                    OrgText = Convert.ToString(SrcRs.Fields("LanguageText").Value)
                    Select Case CurrentProject.Project.Kind
                        Case "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}"
                            If SrcRs.Fields("SourceCodeString").Value Then
                                UnescapedText = UnEscapeCPP(OrgText)
                            Else
                                UnescapedText = OrgText
                            End If
                        Case "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}"
                            If SrcRs.Fields("SourceCodeString").Value Then
                                UnescapedText = UnEscapeCS(OrgText)
                            Else
                                UnescapedText = OrgText
                            End If
                        Case Else
                            ' cannot happen
                            UnescapedText = OrgText
                    End Select
                    ResWriter.AddResource(NewId, UnescapedText)
                    SrcRs.MoveNext()
                End While
                ' und schliessen
                ResWriter.Generate()
                ResWriter.Close()
                ' Checken ob das .resx-File schon im Project enthalten ist. Falls nicht adden
                Pit = GetPit(OrigFileName)
                If Pit Is Nothing Then
                    If CurrentProject.Project.Kind = "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}" Then
                        ' Wir duerfen keine C++ Resource-Files in Project adden, weil sonst immer der ResourceCompiler
                        ' getriggert wird, obwohl die Dateien laengst aktuell sind
                        ' Deshalb adden die Dateien an das Include-File MlString.h ????
                        ' Reicht auch nur am Anfang eines Projektes, spaeter werden neue Ergebnise eh wieder
                        ' korrekt kompiliert

                        Dim p1 As EnvDTE.ProjectItem
                        p1 = GetPit("MlString.h")
                        Pit = p1.ProjectItems.AddFromFile(BaseFileName)
                    Else
                        ' C#-Projekte
                        Pit = CurrentProject.Project.ProjectItems.AddFromFile(BaseFileName)
                        Pit.Properties.Item("BuildAction").Value = prjBuildAction.prjBuildActionEmbeddedResource
                    End If
                End If
            End If
        Next

        SrcRs.Close()
        SrcRs = Nothing
    End Sub

End Module
