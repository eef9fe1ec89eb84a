' Declares the handler delegates for the completion events of the KPI dashboard web service proxy.
' They follow the event-based asynchronous pattern that System.Web.Services proxy code uses: a
' call started in the background later raises its own ...Completed event. A handler of the
' matching delegate then receives the raising object and an EventArgs type made for that one call,
' which carries its outcome. The delegates hold no state and need no order among themselves.
Namespace kpidashboard

    ' The proxy's completion delegates, one for each ...Completed event of KPIDashBoard.
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub CheckAuthenticationCompletedEventHandler(ByVal sender As Object, ByVal e As CheckAuthenticationCompletedEventArgs)

    ''' <summary>
    ''' Each delegate is tied to its own EventArgs type, so a handler written for one call cannot be
    ''' attached to another call's completion event. For example, a handler taking
    ''' CheckAuthenticationCompletedEventArgs does not fit this GetTreeDoc delegate.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GetTreeDocCompletedEventHandler(ByVal sender As Object, ByVal e As GetTreeDocCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub PublishPDFInCategoryCompletedEventHandler(ByVal sender As Object, ByVal e As PublishPDFInCategoryCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub PublishDataInCategoryCompletedEventHandler(ByVal sender As Object, ByVal e As PublishDataInCategoryCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub DeletePolicyCompletedEventHandler(ByVal sender As Object, ByVal e As DeletePolicyCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub UpdatePolicyCompletedEventHandler(ByVal sender As Object, ByVal e As UpdatePolicyCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub DeleteHeadingPolicyCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteHeadingPolicyCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GetListOfGroupsCompletedEventHandler(ByVal sender As Object, ByVal e As GetListOfGroupsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GetListOfKpisCompletedEventHandler(ByVal sender As Object, ByVal e As GetListOfKpisCompletedEventArgs)

    ''' <summary>
    ''' The plain update of actual KPI data and its WithComment form have separate delegates and
    ''' EventArgs types, so a handler must be written against the variant that was actually started.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub UpdateActualKPIDataCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateActualKPIDataCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub UpdateActualKPIDataWithCommentCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateActualKPIDataWithCommentCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GetDesktopApprovalCompletedEventHandler(ByVal sender As Object, ByVal e As GetDesktopApprovalCompletedEventArgs)

    ''' <summary>
    ''' Reading and updating desktop approval likewise have distinct delegates, so one handler
    ''' cannot serve both.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub UpdateDesktopApprovalCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateDesktopApprovalCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GetConsultantNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetConsultantNameCompletedEventArgs)

End Namespace
