' On every load the page only checks the session, and it logs any exception.
Partial Class Pharmacy_PharmacyHome
    Inherits System.Web.UI.Page
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim GN As New GenFunction
        Try
            ' Runs on postbacks too; an exception is logged, not shown.
            GN.CheckSession()
            If Not IsPostBack Then
            End If
        Catch ex As Exception
            '=========== Insert Exception to Database Log File ==========
            GN.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

End Class
