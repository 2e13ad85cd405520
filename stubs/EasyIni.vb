' Stand-in for EasyIni.EasyIni, an outside INI helper that is not to be had here. It keeps keys in
' one section of an INI file and hands the file work on to ini-parser-netstandard.
Namespace EasyIni
    Public Class EasyIni
        Private ReadOnly fPath As String

        Public Property INIAppName As String

        Public Sub New(ByVal pPath As String)
            fPath = pPath
        End Sub

        ''' <summary>
        ''' Nothing when the file, the section or the key is missing.
        ''' </summary>
        Public Function EasyGetVal(ByVal pKey As String) As String
            If Not IO.File.Exists(fPath) Then Return Nothing
            Dim oSection As KeyDataCollection = New FileIniDataParser().ReadFile(fPath).Sections(INIAppName)
            If oSection Is Nothing Then Return Nothing
            Return oSection(pKey)
        End Function

        ''' <summary>
        ''' Creates the file and the section when missing; the other keys stay.
        ''' </summary>
        Public Sub EasySetVal(ByVal pKey As String, ByVal pValue As Object)
            Dim oParser As New FileIniDataParser()
            Dim oData As IniData = If(IO.File.Exists(fPath), oParser.ReadFile(fPath), New IniData())
            If Not oData.Sections.ContainsSection(INIAppName) Then oData.Sections.AddSection(INIAppName)
            oData.Sections(INIAppName)(pKey) = CStr(pValue)
            oParser.WriteFile(fPath, oData)
        End Sub
    End Class
End Namespace
