Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace kpidashboard
    
    ''' <summary>
    ''' SOAP-over-HTTP client for the dashboard service, built on SoapHttpClientProtocol. Every
    ''' remote operation follows one pattern: a blocking function that calls Invoke and unpacks the
    ''' results array, two ...Async overloads that call InvokeAsync with a cached completion
    ''' delegate, a private On...OperationCompleted callback, and a public ...Completed event. This
    ''' class holds no sign-in state, so most operations send userID, pwd and companyID again on
    ''' every call. The only shared state is the endpoint, the credential flag and the cached
    ''' delegates.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="KPIDashBoardSoap", [Namespace]:="http://www.kpi-service.example/kpidashboard")>  _
    Public Class KPIDashBoard
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion delegate for CheckAuthenticationAsync. It stays Nothing until the first
        ''' asynchronous call creates it, and that call's delegate is reused for every later one.
        ''' The fields below play the same role for their own operations.
        ''' </summary>
        Private CheckAuthenticationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTreeDocOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PublishPDFInCategoryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PublishDataInCategoryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeletePolicyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdatePolicyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteHeadingPolicyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetListOfGroupsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetListOfKpisOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateActualKPIDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateActualKPIDataWithCommentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDesktopApprovalOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateDesktopApprovalOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetConsultantNameOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once UseDefaultCredentials counts as decided, either by a caller through the
        ''' property below or by the constructor for a non-local endpoint. While it is False, the
        ''' Url setter may switch default credentials off again when the address moves from a local
        ''' one to a remote one.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Points the client at the fixed service endpoint and decides whether Windows default
        ''' credentials are sent automatically.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Goes through the shadowed Url setter below, so the same credential rule governs this
            ' first address and any later change of address. The address is the KPIDashboardUrl
            ' setting of this program's .config file, which points at this machine; the fixed
            ' address stands only for a missing setting.
            Me.Url = AppSetting("KPIDashboardUrl", "https://www.kpi-service.example/kpidashboard.asmx")
            ' Neither the setting's 127.0.0.1 address nor the fixed https one (port 443) names the
            ' host localhost, so IsLocalFileSystemWebService returns False and the Else branch
            ' runs. The first branch is taken only for a localhost address on port 1024 or higher.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' For a local endpoint, default credentials are switched on but the flag stays
                ' False, so a later move to a remote Url switches them off again.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a remote endpoint, the flag is set without touching UseDefaultCredentials,
                ' which keeps the base class value. From then on the Url setter never changes
                ' credentials by itself.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that changing the address can also undo default credentials that
        ''' were switched on only because the old address was local.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the current address is local, no one chose
                ' credentials explicitly, and the new address is not local. Example: moving from
                ' localhost on port 8080 to a remote host on port 443 gives True, True, True, so
                ' default credentials are dropped. Moving between two localhost ports fails the
                ' third test and keeps them.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                ' Stored only after the test, because the test reads MyBase.Url as the old
                ' address.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property only to record that a caller decided. Any assignment, even of
        ''' the current value, sets the flag, and after that Url changes leave credentials alone.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised from OnCheckAuthenticationOperationCompleted when a CheckAuthenticationAsync call
        ''' finishes. Handlers get the raw results array together with any error, the cancelled
        ''' state and the userState passed to the call.
        ''' </summary>
        Public Event CheckAuthenticationCompleted As CheckAuthenticationCompletedEventHandler
        
        Public Event GetTreeDocCompleted As GetTreeDocCompletedEventHandler
        
        ''' <summary>
        ''' The results array this event carries holds the success flag at index 0, sErr at index 1
        ''' and the returned refDocID at index 2.
        ''' </summary>
        Public Event PublishPDFInCategoryCompleted As PublishPDFInCategoryCompletedEventHandler
        
        ''' <summary>
        ''' For PublishDataInCategoryAsync, the carried results hold the returned policy DataSet at
        ''' index 1 and sErr at index 2. This is the reverse of most other operations.
        ''' </summary>
        Public Event PublishDataInCategoryCompleted As PublishDataInCategoryCompletedEventHandler
        
        ''' <summary>
        ''' DeletePolicyAsync carries only the flag and sErr, since its policy DataSet is sent by
        ''' value.
        ''' </summary>
        Public Event DeletePolicyCompleted As DeletePolicyCompletedEventHandler
        
        Public Event UpdatePolicyCompleted As UpdatePolicyCompletedEventHandler
        
        Public Event DeleteHeadingPolicyCompleted As DeleteHeadingPolicyCompletedEventHandler
        
        Public Event GetListOfGroupsCompleted As GetListOfGroupsCompletedEventHandler
        
        Public Event GetListOfKpisCompleted As GetListOfKpisCompletedEventHandler
        
        Public Event UpdateActualKPIDataCompleted As UpdateActualKPIDataCompletedEventHandler
        
        Public Event UpdateActualKPIDataWithCommentCompleted As UpdateActualKPIDataWithCommentCompletedEventHandler
        
        Public Event GetDesktopApprovalCompleted As GetDesktopApprovalCompletedEventHandler
        
        Public Event UpdateDesktopApprovalCompleted As UpdateDesktopApprovalCompletedEventHandler
        
        ''' <summary>
        ''' For GetConsultantNameAsync, the carried results hold the name at index 1 and serr at
        ''' index 2.
        ''' </summary>
        Public Event GetConsultantNameCompleted As GetConsultantNameCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal wrapped call: the request element and its child elements take the
        ''' method and parameter names. Renaming a parameter here therefore changes what the service
        ''' receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.kpi-service.example/kpidashboard/CheckAuthentication", RequestNamespace:="http://www.kpi-service.example/kpidashboard", ResponseNamespace:="http://www.kpi-service.example/kpidashboard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckAuthentication(ByVal UserID As String, ByVal Pwd As String, ByRef sErr As String, ByRef dsCompany As System.Data.DataSet) As Boolean
            ' sErr and dsCompany are ByRef, so their current values are sent too and come back in
            ' the response. Invoke returns the function result at index 0, followed by the ByRef
            ' values in parameter order. A SOAP fault or transport failure surfaces as an
            ' exception from Invoke, not through sErr.
            Dim results() As Object = Me.Invoke("CheckAuthentication", New Object() {UserID, Pwd, sErr, dsCompany})
            ' Index 1 is sErr and index 2 is dsCompany. The caller's variables are overwritten
            ' even when the call returns False, so whatever the service put in sErr is available
            ' for a failed sign-in too.
            sErr = CType(results(1),String)
            dsCompany = CType(results(2),System.Data.DataSet)
            ' A missing result would give False rather than fail, because CType of Nothing to
            ' Boolean is False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Convenience overload with no userState. The outcome arrives only through
        ''' CheckAuthenticationCompleted, never through these parameters, which are ByVal here.
        ''' </summary>
        Public Overloads Sub CheckAuthenticationAsync(ByVal UserID As String, ByVal Pwd As String, ByVal sErr As String, ByVal dsCompany As System.Data.DataSet)
            Me.CheckAuthenticationAsync(UserID, Pwd, sErr, dsCompany, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the call and returns at once. sErr and dsCompany are still sent in the request,
        ''' but their returned values appear only in the event's results array.
        ''' </summary>
        Public Overloads Sub CheckAuthenticationAsync(ByVal UserID As String, ByVal Pwd As String, ByVal sErr As String, ByVal dsCompany As System.Data.DataSet, ByVal userState As Object)
            ' The delegate is created on first use and then reused, so each async call does not
            ' allocate a new one.
            If (Me.CheckAuthenticationOperationCompleted Is Nothing) Then
                Me.CheckAuthenticationOperationCompleted = AddressOf Me.OnCheckAuthenticationOperationCompleted
            End If
            ' InvokeAsync captures the caller's synchronization context. In a Windows Forms app, a
            ' call started from the UI thread therefore runs its completion callback and event on
            ' that thread.
            Me.InvokeAsync("CheckAuthentication", New Object() {UserID, Pwd, sErr, dsCompany}, Me.CheckAuthenticationOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback handed to InvokeAsync; arg is the InvokeCompletedEventArgs built by the base
        ''' class.
        ''' </summary>
        Private Sub OnCheckAuthenticationOperationCompleted(ByVal arg As Object)
            ' CheckAuthenticationCompletedEvent is the event's hidden backing field. With no
            ' handler attached, the results, including any error, are dropped.
            If (Not (Me.CheckAuthenticationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Errors are not thrown here. A fault or network failure reaches handlers only as
                ' the Error value inside the new event args.
                RaiseEvent CheckAuthenticationCompleted(Me, New CheckAuthenticationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the document tree for companyID as a DataSet. The credentials are sent again, as
        ''' with every operation except GetConsultantName.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.kpi-service.example/kpidashboard/GetTreeDoc", RequestNamespace:="http://www.kpi-service.example/kpidashboard", ResponseNamespace:="http://www.kpi-service.example/kpidashboard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTreeDoc(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByRef sErr As String, ByRef dsTree As System.Data.DataSet) As Boolean
            ' Whatever dsTree holds on entry is serialized into the request, because it is ByRef.
            ' On return, index 1 is sErr and index 2 is the tree.
            Dim results() As Object = Me.Invoke("GetTreeDoc", New Object() {userID, pwd, companyID, sErr, dsTree})
            sErr = CType(results(1),String)
            dsTree = CType(results(2),System.Data.DataSet)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub GetTreeDocAsync(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal sErr As String, ByVal dsTree As System.Data.DataSet)
            Me.GetTreeDocAsync(userID, pwd, companyID, sErr, dsTree, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous form of GetTreeDoc; the tree arrives at index 2 of the results carried by
        ''' GetTreeDocCompleted.
        ''' </summary>
        Public Overloads Sub GetTreeDocAsync(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal sErr As String, ByVal dsTree As System.Data.DataSet, ByVal userState As Object)
            If (Me.GetTreeDocOperationCompleted Is Nothing) Then
                Me.GetTreeDocOperationCompleted = AddressOf Me.OnGetTreeDocOperationCompleted
            End If
            Me.InvokeAsync("GetTreeDoc", New Object() {userID, pwd, companyID, sErr, dsTree}, Me.GetTreeDocOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTreeDocOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTreeDocCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTreeDocCompleted(Me, New GetTreeDocCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Uploads a PDF into category CatID with a title and short description. The file content
        ''' travels as the string strBinaryPDF inside the SOAP body, so all of it sits in memory and
        ''' in one request at once.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.kpi-service.example/kpidashboard/PublishPDFInCategory", RequestNamespace:="http://www.kpi-service.example/kpidashboard", ResponseNamespace:="http://www.kpi-service.example/kpidashboard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PublishPDFInCategory(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal CatID As Integer, ByVal strTitle As String, ByVal strShortDesc As String, ByVal strBinaryPDF As String, ByRef sErr As String, ByRef refDocID As Integer) As Boolean
            ' refDocID is ByRef, so its incoming value is sent too. On return, index 1 holds sErr
            ' and index 2 the refDocID value the service sends back.
            Dim results() As Object = Me.Invoke("PublishPDFInCategory", New Object() {userID, pwd, companyID, CatID, strTitle, strShortDesc, strBinaryPDF, sErr, refDocID})
            sErr = CType(results(1),String)
            ' CType of a missing value to Integer yields 0. Only the Boolean result tells that
            ' apart from a real 0.
            refDocID = CType(results(2),Integer)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub PublishPDFInCategoryAsync(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal CatID As Integer, ByVal strTitle As String, ByVal strShortDesc As String, ByVal strBinaryPDF As String, ByVal sErr As String, ByVal refDocID As Integer)
            Me.PublishPDFInCategoryAsync(userID, pwd, companyID, CatID, strTitle, strShortDesc, strBinaryPDF, sErr, refDocID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The async form passes refDocID by value. The returned ID is available only from the
        ''' results array in PublishPDFInCategoryCompleted.
        ''' </summary>
        Public Overloads Sub PublishPDFInCategoryAsync(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal CatID As Integer, ByVal strTitle As String, ByVal strShortDesc As String, ByVal strBinaryPDF As String, ByVal sErr As String, ByVal refDocID As Integer, ByVal userState As Object)
            If (Me.PublishPDFInCategoryOperationCompleted Is Nothing) Then
                Me.PublishPDFInCategoryOperationCompleted = AddressOf Me.OnPublishPDFInCategoryOperationCompleted
            End If
            Me.InvokeAsync("PublishPDFInCategory", New Object() {userID, pwd, companyID, CatID, strTitle, strShortDesc, strBinaryPDF, sErr, refDocID}, Me.PublishPDFInCategoryOperationCompleted, userState)
        End Sub
        
        Private Sub OnPublishPDFInCategoryOperationCompleted(ByVal arg As Object)
            If (Not (Me.PublishPDFInCategoryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PublishPDFInCategoryCompleted(Me, New PublishPDFInCategoryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a policy DataSet into category CatID, together with PublishCriteria,
        ''' SourceFileName and isNewData, which are input only. dsPolicies is ByRef and comes back
        ''' replaced by the DataSet the service returns.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.kpi-service.example/kpidashboard/PublishDataInCategory", RequestNamespace:="http://www.kpi-service.example/kpidashboard", ResponseNamespace:="http://www.kpi-service.example/kpidashboard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PublishDataInCategory(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal CatID As Integer, ByRef dsPolicies As System.Data.DataSet, ByRef sErr As String, ByVal PublishCriteria As String, ByVal SourceFileName As String, ByVal isNewData As Boolean) As Boolean
            ' ByRef parameters appear in the results in declared order, and here dsPolicies is
            ' declared before sErr.
            Dim results() As Object = Me.Invoke("PublishDataInCategory", New Object() {userID, pwd, companyID, CatID, dsPolicies, sErr, PublishCriteria, SourceFileName, isNewData})
            ' Index 1 is therefore dsPolicies and index 2 is sErr, the opposite of
            ' CheckAuthentication or GetTreeDoc. Swapping the indexes would make the casts throw
            ' InvalidCastException at run time.
            dsPolicies = CType(results(1),System.Data.DataSet)
            sErr = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub PublishDataInCategoryAsync(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal CatID As Integer, ByVal dsPolicies As System.Data.DataSet, ByVal sErr As String, ByVal PublishCriteria As String, ByVal SourceFileName As String, ByVal isNewData As Boolean)
            Me.PublishDataInCategoryAsync(userID, pwd, companyID, CatID, dsPolicies, sErr, PublishCriteria, SourceFileName, isNewData, Nothing)
        End Sub
        
        ''' <summary>
        ''' The DataSet is serialized into the request. The service's returned DataSet is at index 1
        ''' of the event's results and is not written back to the caller's variable.
        ''' </summary>
        Public Overloads Sub PublishDataInCategoryAsync(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal CatID As Integer, ByVal dsPolicies As System.Data.DataSet, ByVal sErr As String, ByVal PublishCriteria As String, ByVal SourceFileName As String, ByVal isNewData As Boolean, ByVal userState As Object)
            If (Me.PublishDataInCategoryOperationCompleted Is Nothing) Then
                Me.PublishDataInCategoryOperationCompleted = AddressOf Me.OnPublishDataInCategoryOperationCompleted
            End If
            Me.InvokeAsync("PublishDataInCategory", New Object() {userID, pwd, companyID, CatID, dsPolicies, sErr, PublishCriteria, SourceFileName, isNewData}, Me.PublishDataInCategoryOperationCompleted, userState)
        End Sub
        
        Private Sub OnPublishDataInCategoryOperationCompleted(ByVal arg As Object)
            If (Not (Me.PublishDataInCategoryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PublishDataInCategoryCompleted(Me, New PublishDataInCategoryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' dsPolicies and isCategory are input only here. Only the Boolean and sErr come back, so
        ''' the caller's DataSet is left unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.kpi-service.example/kpidashboard/DeletePolicy", RequestNamespace:="http://www.kpi-service.example/kpidashboard", ResponseNamespace:="http://www.kpi-service.example/kpidashboard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeletePolicy(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal dsPolicies As System.Data.DataSet, ByVal isCategory As Boolean, ByRef sErr As String) As Boolean
            ' With dsPolicies passed ByVal, the first ByRef value is sErr, so it sits at index 1.
            Dim results() As Object = Me.Invoke("DeletePolicy", New Object() {userID, pwd, companyID, dsPolicies, isCategory, sErr})
            sErr = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub DeletePolicyAsync(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal dsPolicies As System.Data.DataSet, ByVal isCategory As Boolean, ByVal sErr As String)
            Me.DeletePolicyAsync(userID, pwd, companyID, dsPolicies, isCategory, sErr, Nothing)
        End Sub
        
        Public Overloads Sub DeletePolicyAsync(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal dsPolicies As System.Data.DataSet, ByVal isCategory As Boolean, ByVal sErr As String, ByVal userState As Object)
            If (Me.DeletePolicyOperationCompleted Is Nothing) Then
                Me.DeletePolicyOperationCompleted = AddressOf Me.OnDeletePolicyOperationCompleted
            End If
            Me.InvokeAsync("DeletePolicy", New Object() {userID, pwd, companyID, dsPolicies, isCategory, sErr}, Me.DeletePolicyOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeletePolicyOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeletePolicyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeletePolicyCompleted(Me, New DeletePolicyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends the edited policies and receives a replacement DataSet in dsPolicies. The
        ''' replacement is a newly deserialized object, so other references to the old DataSet keep
        ''' seeing the old data.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.kpi-service.example/kpidashboard/UpdatePolicy", RequestNamespace:="http://www.kpi-service.example/kpidashboard", ResponseNamespace:="http://www.kpi-service.example/kpidashboard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdatePolicy(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByRef dsPolicies As System.Data.DataSet, ByRef sErr As String) As Boolean
            Dim results() As Object = Me.Invoke("UpdatePolicy", New Object() {userID, pwd, companyID, dsPolicies, sErr})
            ' As in PublishDataInCategory, dsPolicies precedes sErr, so index 1 is the DataSet and
            ' index 2 is the message.
            dsPolicies = CType(results(1),System.Data.DataSet)
            sErr = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub UpdatePolicyAsync(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal dsPolicies As System.Data.DataSet, ByVal sErr As String)
            Me.UpdatePolicyAsync(userID, pwd, companyID, dsPolicies, sErr, Nothing)
        End Sub
        
        Public Overloads Sub UpdatePolicyAsync(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal dsPolicies As System.Data.DataSet, ByVal sErr As String, ByVal userState As Object)
            If (Me.UpdatePolicyOperationCompleted Is Nothing) Then
                Me.UpdatePolicyOperationCompleted = AddressOf Me.OnUpdatePolicyOperationCompleted
            End If
            Me.InvokeAsync("UpdatePolicy", New Object() {userID, pwd, companyID, dsPolicies, sErr}, Me.UpdatePolicyOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdatePolicyOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdatePolicyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdatePolicyCompleted(Me, New UpdatePolicyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Deletes by category ID alone, with no DataSet. Only the Boolean and sErr return, sErr at
        ''' index 1.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.kpi-service.example/kpidashboard/DeleteHeadingPolicy", RequestNamespace:="http://www.kpi-service.example/kpidashboard", ResponseNamespace:="http://www.kpi-service.example/kpidashboard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteHeadingPolicy(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal CatID As Integer, ByRef sErr As String) As Boolean
            Dim results() As Object = Me.Invoke("DeleteHeadingPolicy", New Object() {userID, pwd, companyID, CatID, sErr})
            sErr = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub DeleteHeadingPolicyAsync(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal CatID As Integer, ByVal sErr As String)
            Me.DeleteHeadingPolicyAsync(userID, pwd, companyID, CatID, sErr, Nothing)
        End Sub
        
        Public Overloads Sub DeleteHeadingPolicyAsync(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal CatID As Integer, ByVal sErr As String, ByVal userState As Object)
            If (Me.DeleteHeadingPolicyOperationCompleted Is Nothing) Then
                Me.DeleteHeadingPolicyOperationCompleted = AddressOf Me.OnDeleteHeadingPolicyOperationCompleted
            End If
            Me.InvokeAsync("DeleteHeadingPolicy", New Object() {userID, pwd, companyID, CatID, sErr}, Me.DeleteHeadingPolicyOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteHeadingPolicyOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteHeadingPolicyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteHeadingPolicyCompleted(Me, New DeleteHeadingPolicyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches the company's groups; dsGroup comes back at index 2, after sErr.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.kpi-service.example/kpidashboard/GetListOfGroups", RequestNamespace:="http://www.kpi-service.example/kpidashboard", ResponseNamespace:="http://www.kpi-service.example/kpidashboard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListOfGroups(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByRef sErr As String, ByRef dsGroup As System.Data.DataSet) As Boolean
            Dim results() As Object = Me.Invoke("GetListOfGroups", New Object() {userID, pwd, companyID, sErr, dsGroup})
            sErr = CType(results(1),String)
            dsGroup = CType(results(2),System.Data.DataSet)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub GetListOfGroupsAsync(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal sErr As String, ByVal dsGroup As System.Data.DataSet)
            Me.GetListOfGroupsAsync(userID, pwd, companyID, sErr, dsGroup, Nothing)
        End Sub
        
        Public Overloads Sub GetListOfGroupsAsync(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal sErr As String, ByVal dsGroup As System.Data.DataSet, ByVal userState As Object)
            If (Me.GetListOfGroupsOperationCompleted Is Nothing) Then
                Me.GetListOfGroupsOperationCompleted = AddressOf Me.OnGetListOfGroupsOperationCompleted
            End If
            Me.InvokeAsync("GetListOfGroups", New Object() {userID, pwd, companyID, sErr, dsGroup}, Me.GetListOfGroupsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetListOfGroupsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetListOfGroupsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetListOfGroupsCompleted(Me, New GetListOfGroupsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as GetListOfGroups, with dsKpis at index 2 after sErr.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.kpi-service.example/kpidashboard/GetListOfKpis", RequestNamespace:="http://www.kpi-service.example/kpidashboard", ResponseNamespace:="http://www.kpi-service.example/kpidashboard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListOfKpis(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByRef sErr As String, ByRef dsKpis As System.Data.DataSet) As Boolean
            Dim results() As Object = Me.Invoke("GetListOfKpis", New Object() {userID, pwd, companyID, sErr, dsKpis})
            sErr = CType(results(1),String)
            dsKpis = CType(results(2),System.Data.DataSet)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub GetListOfKpisAsync(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal sErr As String, ByVal dsKpis As System.Data.DataSet)
            Me.GetListOfKpisAsync(userID, pwd, companyID, sErr, dsKpis, Nothing)
        End Sub
        
        Public Overloads Sub GetListOfKpisAsync(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal sErr As String, ByVal dsKpis As System.Data.DataSet, ByVal userState As Object)
            If (Me.GetListOfKpisOperationCompleted Is Nothing) Then
                Me.GetListOfKpisOperationCompleted = AddressOf Me.OnGetListOfKpisOperationCompleted
            End If
            Me.InvokeAsync("GetListOfKpis", New Object() {userID, pwd, companyID, sErr, dsKpis}, Me.GetListOfKpisOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetListOfKpisOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetListOfKpisCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetListOfKpisCompleted(Me, New GetListOfKpisCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Records one actual value for a group, KPI, year and month. Yr and Mth go out as plain
        ''' integers with no range check on this side, so a month of 0 or 13 reaches the service
        ''' unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.kpi-service.example/kpidashboard/UpdateActualKPIData", RequestNamespace:="http://www.kpi-service.example/kpidashboard", ResponseNamespace:="http://www.kpi-service.example/kpidashboard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateActualKPIData(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal GroupID As Integer, ByVal KpiID As Integer, ByVal Yr As Integer, ByVal Mth As Integer, ByVal actualVal As Decimal, ByRef sErr As String) As Boolean
            ' actualVal is Decimal and is serialized as an XML decimal, so its digits are sent
            ' without floating-point rounding. sErr is the only value returned, at index 1.
            Dim results() As Object = Me.Invoke("UpdateActualKPIData", New Object() {userID, pwd, companyID, GroupID, KpiID, Yr, Mth, actualVal, sErr})
            sErr = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub UpdateActualKPIDataAsync(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal GroupID As Integer, ByVal KpiID As Integer, ByVal Yr As Integer, ByVal Mth As Integer, ByVal actualVal As Decimal, ByVal sErr As String)
            Me.UpdateActualKPIDataAsync(userID, pwd, companyID, GroupID, KpiID, Yr, Mth, actualVal, sErr, Nothing)
        End Sub
        
        Public Overloads Sub UpdateActualKPIDataAsync(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal GroupID As Integer, ByVal KpiID As Integer, ByVal Yr As Integer, ByVal Mth As Integer, ByVal actualVal As Decimal, ByVal sErr As String, ByVal userState As Object)
            If (Me.UpdateActualKPIDataOperationCompleted Is Nothing) Then
                Me.UpdateActualKPIDataOperationCompleted = AddressOf Me.OnUpdateActualKPIDataOperationCompleted
            End If
            Me.InvokeAsync("UpdateActualKPIData", New Object() {userID, pwd, companyID, GroupID, KpiID, Yr, Mth, actualVal, sErr}, Me.UpdateActualKPIDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateActualKPIDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateActualKPIDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateActualKPIDataCompleted(Me, New UpdateActualKPIDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same as UpdateActualKPIData with commentVal added as the ninth argument. sErr is still
        ''' the only returned value, at index 1.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.kpi-service.example/kpidashboard/UpdateActualKPIDataWithComment", RequestNamespace:="http://www.kpi-service.example/kpidashboard", ResponseNamespace:="http://www.kpi-service.example/kpidashboard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateActualKPIDataWithComment(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal GroupID As Integer, ByVal KpiID As Integer, ByVal Yr As Integer, ByVal Mth As Integer, ByVal actualVal As Decimal, ByVal commentVal As String, ByRef sErr As String) As Boolean
            Dim results() As Object = Me.Invoke("UpdateActualKPIDataWithComment", New Object() {userID, pwd, companyID, GroupID, KpiID, Yr, Mth, actualVal, commentVal, sErr})
            sErr = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub UpdateActualKPIDataWithCommentAsync(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal GroupID As Integer, ByVal KpiID As Integer, ByVal Yr As Integer, ByVal Mth As Integer, ByVal actualVal As Decimal, ByVal commentVal As String, ByVal sErr As String)
            Me.UpdateActualKPIDataWithCommentAsync(userID, pwd, companyID, GroupID, KpiID, Yr, Mth, actualVal, commentVal, sErr, Nothing)
        End Sub
        
        Public Overloads Sub UpdateActualKPIDataWithCommentAsync(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal GroupID As Integer, ByVal KpiID As Integer, ByVal Yr As Integer, ByVal Mth As Integer, ByVal actualVal As Decimal, ByVal commentVal As String, ByVal sErr As String, ByVal userState As Object)
            If (Me.UpdateActualKPIDataWithCommentOperationCompleted Is Nothing) Then
                Me.UpdateActualKPIDataWithCommentOperationCompleted = AddressOf Me.OnUpdateActualKPIDataWithCommentOperationCompleted
            End If
            Me.InvokeAsync("UpdateActualKPIDataWithComment", New Object() {userID, pwd, companyID, GroupID, KpiID, Yr, Mth, actualVal, commentVal, sErr}, Me.UpdateActualKPIDataWithCommentOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateActualKPIDataWithCommentOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateActualKPIDataWithCommentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateActualKPIDataWithCommentCompleted(Me, New UpdateActualKPIDataWithCommentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Besides the usual credentials, it sends applicationID and dbfile as strings. The
        ''' approval data comes back in dsApproval at index 2, after sErr.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.kpi-service.example/kpidashboard/GetDesktopApproval", RequestNamespace:="http://www.kpi-service.example/kpidashboard", ResponseNamespace:="http://www.kpi-service.example/kpidashboard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDesktopApproval(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal applicationID As String, ByVal dbfile As String, ByRef sErr As String, ByRef dsApproval As System.Data.DataSet) As Boolean
            Dim results() As Object = Me.Invoke("GetDesktopApproval", New Object() {userID, pwd, companyID, applicationID, dbfile, sErr, dsApproval})
            sErr = CType(results(1),String)
            dsApproval = CType(results(2),System.Data.DataSet)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub GetDesktopApprovalAsync(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal applicationID As String, ByVal dbfile As String, ByVal sErr As String, ByVal dsApproval As System.Data.DataSet)
            Me.GetDesktopApprovalAsync(userID, pwd, companyID, applicationID, dbfile, sErr, dsApproval, Nothing)
        End Sub
        
        Public Overloads Sub GetDesktopApprovalAsync(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal applicationID As String, ByVal dbfile As String, ByVal sErr As String, ByVal dsApproval As System.Data.DataSet, ByVal userState As Object)
            If (Me.GetDesktopApprovalOperationCompleted Is Nothing) Then
                Me.GetDesktopApprovalOperationCompleted = AddressOf Me.OnGetDesktopApprovalOperationCompleted
            End If
            Me.InvokeAsync("GetDesktopApproval", New Object() {userID, pwd, companyID, applicationID, dbfile, sErr, dsApproval}, Me.GetDesktopApprovalOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDesktopApprovalOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDesktopApprovalCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDesktopApprovalCompleted(Me, New GetDesktopApprovalCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Passes an integer id together with applicationID and dbfile. Only the Boolean and sErr
        ''' return.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.kpi-service.example/kpidashboard/UpdateDesktopApproval", RequestNamespace:="http://www.kpi-service.example/kpidashboard", ResponseNamespace:="http://www.kpi-service.example/kpidashboard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateDesktopApproval(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal applicationID As String, ByVal dbfile As String, ByVal id As Integer, ByRef sErr As String) As Boolean
            Dim results() As Object = Me.Invoke("UpdateDesktopApproval", New Object() {userID, pwd, companyID, applicationID, dbfile, id, sErr})
            sErr = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub UpdateDesktopApprovalAsync(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal applicationID As String, ByVal dbfile As String, ByVal id As Integer, ByVal sErr As String)
            Me.UpdateDesktopApprovalAsync(userID, pwd, companyID, applicationID, dbfile, id, sErr, Nothing)
        End Sub
        
        Public Overloads Sub UpdateDesktopApprovalAsync(ByVal userID As String, ByVal pwd As String, ByVal companyID As String, ByVal applicationID As String, ByVal dbfile As String, ByVal id As Integer, ByVal sErr As String, ByVal userState As Object)
            If (Me.UpdateDesktopApprovalOperationCompleted Is Nothing) Then
                Me.UpdateDesktopApprovalOperationCompleted = AddressOf Me.OnUpdateDesktopApprovalOperationCompleted
            End If
            Me.InvokeAsync("UpdateDesktopApproval", New Object() {userID, pwd, companyID, applicationID, dbfile, id, sErr}, Me.UpdateDesktopApprovalOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateDesktopApprovalOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateDesktopApprovalCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateDesktopApprovalCompleted(Me, New UpdateDesktopApprovalCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The only operation sent without userID, pwd or companyID. It takes a consultant ID and
        ''' returns the name through ConsultantName.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.kpi-service.example/kpidashboard/GetConsultantName", RequestNamespace:="http://www.kpi-service.example/kpidashboard", ResponseNamespace:="http://www.kpi-service.example/kpidashboard", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetConsultantName(ByVal ConsultantID As Integer, ByRef ConsultantName As String, ByRef serr As String) As Boolean
            ' ConsultantName is ByRef and precedes serr, so index 1 is the name and index 2 is
            ' serr.
            Dim results() As Object = Me.Invoke("GetConsultantName", New Object() {ConsultantID, ConsultantName, serr})
            ConsultantName = CType(results(1),String)
            serr = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub GetConsultantNameAsync(ByVal ConsultantID As Integer, ByVal ConsultantName As String, ByVal serr As String)
            Me.GetConsultantNameAsync(ConsultantID, ConsultantName, serr, Nothing)
        End Sub
        
        Public Overloads Sub GetConsultantNameAsync(ByVal ConsultantID As Integer, ByVal ConsultantName As String, ByVal serr As String, ByVal userState As Object)
            If (Me.GetConsultantNameOperationCompleted Is Nothing) Then
                Me.GetConsultantNameOperationCompleted = AddressOf Me.OnGetConsultantNameOperationCompleted
            End If
            Me.InvokeAsync("GetConsultantName", New Object() {ConsultantID, ConsultantName, serr}, Me.GetConsultantNameOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetConsultantNameOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetConsultantNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetConsultantNameCompleted(Me, New GetConsultantNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base method. userState identifies the call to cancel, so it must be the
        ''' same object that was passed to an ...Async overload.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Returns False for Nothing before reaching the Uri constructor, which would throw on
            ' a null string.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed address makes the Uri constructor throw UriFormatException.
            ' When this is reached from the Url setter, that exception stops the assignment before
            ' MyBase.Url changes.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' A port left out of an http address reads as 80, and out of an https address as 443.
            ' Both are below 1024, so a localhost address without a port is treated as remote.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
