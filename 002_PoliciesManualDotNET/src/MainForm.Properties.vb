Imports Crownwood.DotNetMagic.Controls
Imports Crownwood.DotNetMagic.Docking
Imports Crownwood.DotNetMagic.Menus
Imports Crownwood.DotNetMagic.Common
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports Crownwood.DotNetMagic.Forms
Imports Crownwood.DotNetMagic.Win32
Imports MSXML2
Imports System.ComponentModel
Imports BRADANOR_Product_Activation
Imports SubSystems.TE
Imports System.Net.Mail
Imports bradanorDictionaryMod

Partial Public Class MainForm
    Inherits DotNetMagicForm

    ''' <summary>
    ''' WithEvents lets this object's events be handled through Handles clauses. Setting the field
    ''' to Nothing stops those handlers from firing.
    ''' </summary>
    Private WithEvents _activationInst As BRADANOR_Product_Activation.clsActivation
    Private WithEvents _consultantDetailsForm As frmConsultantDetails
    Private WithEvents _clientDetailsForm As frmClientDetails
    Private WithEvents _c As Content
    ''' <summary>
    ''' Both Tern fields are WithEvents, so events from each instance can be handled separately.
    ''' Replacing either instance moves its Handles-bound handlers to the new object.
    ''' </summary>
    Private WithEvents _tern1 As Tern
    Private WithEvents _tern2 As Tern
    Private WithEvents _updateClient As clsOnlineUpdateClient

    ''' <summary>
    ''' Callers can use the object but cannot replace it, which keeps the WithEvents wiring under
    ''' the form's control. The value is Nothing until the field is assigned.
    ''' </summary>
    Public ReadOnly Property Tern1() As Tern
        Get
            Return _tern1
        End Get
    End Property

    Public ReadOnly Property ProgMsg() As ProgramMessages
        Get
            Return _progMsg
        End Get
    End Property

    Public ReadOnly Property NewOpenForm() As frmNewOpen
        Get
            Return _newOpenForm
        End Get
    End Property

    Public ReadOnly Property WebBrowser1() As System.Windows.Forms.WebBrowser
        Get
            Return _webBrowser1
        End Get
    End Property

    Public ReadOnly Property Tern2() As Tern
        Get
            Return _tern2
        End Get
    End Property

    ''' <summary>
    ''' Other code can set this value but cannot read it back through the property. The string is
    ''' stored as given, with no check for Nothing or empty.
    ''' </summary>
    Public WriteOnly Property CurPageStyle() As String
        Set(ByVal Value As String)
            _curPageStyle = Value
        End Set
    End Property

    ''' <summary>
    ''' Like the other getters, this only returns the stored field and creates no instance on
    ''' demand.
    ''' </summary>
    Public ReadOnly Property Status() As Status
        Get
            Return _status
        End Get
    End Property
End Class
