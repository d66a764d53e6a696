Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class Strings
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("PelraRex.Strings", GetType(Strings).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property about() As String
            Get
                Return ResourceManager.GetString("about", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property amount() As String
            Get
                Return ResourceManager.GetString("amount", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property back() As String
            Get
                Return ResourceManager.GetString("back", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property balance() As String
            Get
                Return ResourceManager.GetString("balance", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property callhistory() As String
            Get
                Return ResourceManager.GetString("callhistory", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property data() As String
            Get
                Return ResourceManager.GetString("data", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property datepicker_from() As String
            Get
                Return ResourceManager.GetString("datepicker_from", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property datepicker_longest() As String
            Get
                Return ResourceManager.GetString("datepicker_longest", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property datepicker_until() As String
            Get
                Return ResourceManager.GetString("datepicker_until", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property duration() As String
            Get
                Return ResourceManager.GetString("duration", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property endtime() As String
            Get
                Return ResourceManager.GetString("endtime", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property error1() As String
            Get
                Return ResourceManager.GetString("error1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property error2() As String
            Get
                Return ResourceManager.GetString("error2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property error2title() As String
            Get
                Return ResourceManager.GetString("error2title", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property exit_() As String
            Get
                Return ResourceManager.GetString("exit_", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property from() As String
            Get
                Return ResourceManager.GetString("from", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property incomingcall() As String
            Get
                Return ResourceManager.GetString("incomingcall", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property incomingMMS() As String
            Get
                Return ResourceManager.GetString("incomingMMS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property incomingSMS() As String
            Get
                Return ResourceManager.GetString("incomingSMS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property login() As String
            Get
                Return ResourceManager.GetString("login", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property login_longest() As String
            Get
                Return ResourceManager.GetString("login_longest", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property login_password() As String
            Get
                Return ResourceManager.GetString("login_password", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property login_username() As String
            Get
                Return ResourceManager.GetString("login_username", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property logout() As String
            Get
                Return ResourceManager.GetString("logout", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property method() As String
            Get
                Return ResourceManager.GetString("method", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property outgoingcall() As String
            Get
                Return ResourceManager.GetString("outgoingcall", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property outgoingMMS() As String
            Get
                Return ResourceManager.GetString("outgoingMMS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property outgoingSMS() As String
            Get
                Return ResourceManager.GetString("outgoingSMS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property status() As String
            Get
                Return ResourceManager.GetString("status", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property to_() As String
            Get
                Return ResourceManager.GetString("to_", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property topuphistory() As String
            Get
                Return ResourceManager.GetString("topuphistory", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property voicemail() As String
            Get
                Return ResourceManager.GetString("voicemail", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
