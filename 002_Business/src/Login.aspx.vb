' Gates the login page behind a registration check that runs before anyone signs in. Page_Load
' stops the page from being cached so the check runs on every request. The install counts as
' registered only when SN.GetDbSn returns a non-empty string that a new shiti.key instance accepts
' through bIsRightCode. An unregistered install is sent to message.aspx with a trial-limit message
' in two cases: the membership provider reports three or more users online, or SysInfo.CanUseDate,
' given the physical path of index.aspx, returns False. The online-count test runs first, so it
' wins when both limits are hit.
Partial Public Class Login
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected ScriptManager1 As System.Web.UI.ScriptManager
    Protected Login1 As System.Web.UI.WebControls.Login
    Protected ASPxRoundPanel1 As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel
    Protected UpdatePanel1 As System.Web.UI.UpdatePanel

    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property

    Protected Sub Page_Load(sender As Object, e As System.EventArgs)
        ' The page is output-cached; a cached copy (here or in the browser) would skip the trial check below, so every request runs the page.
        Response.Cache.AddValidationCallback(Sub(c As HttpContext, d As Object, ByRef status As HttpValidationStatus) status = HttpValidationStatus.IgnoreThisRequest, Nothing)
        Response.Cache.SetNoStore()
        'check reg
        Dim k As shiti.key = New shiti.key()
        Dim key As String = SN.GetDbSn()
        Dim bReg As Boolean = False

        If String.IsNullOrEmpty(key) Then
            bReg = False
        Else
            If k.bIsRightCode(key) Then
                bReg = True
            End If
        End If

        If Not bReg Then
            Dim NumUserOnline As Integer = System.Web.Security.Membership.GetNumberOfUsersOnline()

            If NumUserOnline >= 3 Then

                Response.Redirect("~/message.aspx?title=试用软件限制&errormsg=由于使用的是试用版，在线用户数不能超过3人！请注册本软件，以取得无限制的用户使用！")
                Return
            End If

            Dim bIsCanUse As Boolean = SysInfo.CanUseDate(MapPath("~/index.aspx"))

            If Not bIsCanUse Then


                Response.Redirect("~/message.aspx?title=试用软件限制&errormsg=由于使用的是试用版，使用期限已到！请注册本软件！")
            End If

        End If
    End Sub

End Class
