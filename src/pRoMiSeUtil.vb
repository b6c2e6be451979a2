Namespace pRoMiSeUtil
    Public Module pRoMiSeUtil
        Public Function FormatDateTimeForMySQL(ByVal dteValue As Date) As String
            ' Invariant culture keeps the layout fixed whatever the server locale, and HH writes 5
            ' PM as 17.
            Return dteValue.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
        End Function
    End Module
End Namespace
