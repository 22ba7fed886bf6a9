Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' The forms format amounts with ToString("C") and read them back after the "\" yen sign,
        ''' and turn dates into SQL from yyyy/MM/dd text, as the Japanese culture gives them.
        ''' </summary>
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            Dim culture As New Globalization.CultureInfo("ja-JP")
            culture.NumberFormat.CurrencySymbol = "\"
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Sub
    End Class
End Namespace
