Namespace POSBackOfficeReport
    Public Module BackOfficeReport
        Public Function GetLanguageDataTable(ByVal strFolderPath As String, ByVal strFileName As String, ByVal strModuleID As String, ByVal intLangID As Integer) As DataTable
            Dim dsLang As New DataSet
            ' Only the first table read from the XML file is used. A missing file, or a file with
            ' no table, throws.
            dsLang.ReadXml(IO.Path.Combine(strFolderPath, strFileName))
            Dim dvLang As New DataView(dsLang.Tables(0))
            ' The filter compares ModuleID as text, and ToTable returns a new table holding only
            ' the matching rows.
            dvLang.RowFilter = "ModuleID = '" & strModuleID & "'"
            Return dvLang.ToTable()
        End Function

        Public Function GetLanguageText(ByVal dtLang As DataTable, ByVal intTextID As Integer, ByVal strColumnName As String, ByVal strDefault As String) As String
            ' The first row whose TextID matches is used. strDefault is returned when no row
            ' matches or when its column is DBNull.
            Dim drText() As DataRow = dtLang.Select("TextID = '" & intTextID & "'")
            If drText.Length = 0 OrElse IsDBNull(drText(0)(strColumnName)) Then Return strDefault
            Return drText(0)(strColumnName)
        End Function
    End Module
End Namespace
