Option Strict On
Option Explicit On

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Private Shared Sub AutoSaveSettings(sender As Global.System.Object, e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub
#End If
#End Region

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
#If _MyType = "WindowsForms" Then
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property Apertura_default() As String
            Get
                Return CType(Me("Apertura_default"), String)
            End Get
            Set(ByVal value As String)
                Me("Apertura_default") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property Automatico() As String
            Get
                Return CType(Me("Automatico"), String)
            End Get
            Set(ByVal value As String)
                Me("Automatico") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property EsclC() As String
            Get
                Return CType(Me("EsclC"), String)
            End Get
            Set(ByVal value As String)
                Me("EsclC") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property EsclV() As String
            Get
                Return CType(Me("EsclV"), String)
            End Get
            Set(ByVal value As String)
                Me("EsclV") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property EsclE() As String
            Get
                Return CType(Me("EsclE"), String)
            End Get
            Set(ByVal value As String)
                Me("EsclE") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property EsclM() As String
            Get
                Return CType(Me("EsclM"), String)
            End Get
            Set(ByVal value As String)
                Me("EsclM") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property RT() As String
            Get
                Return CType(Me("RT"), String)
            End Get
            Set(ByVal value As String)
                Me("RT") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property RTS() As String
            Get
                Return CType(Me("RTS"), String)
            End Get
            Set(ByVal value As String)
                Me("RTS") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Casi_AnnoMin() As String
            Get
                Return CType(Me("Casi_AnnoMin"), String)
            End Get
            Set(ByVal value As String)
                Me("Casi_AnnoMin") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Casi_AnnoMax() As String
            Get
                Return CType(Me("Casi_AnnoMax"), String)
            End Get
            Set(ByVal value As String)
                Me("Casi_AnnoMax") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Casi_Tabella() As String
            Get
                Return CType(Me("Casi_Tabella"), String)
            End Get
            Set(ByVal value As String)
                Me("Casi_Tabella") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Decessi_AnnoMin() As String
            Get
                Return CType(Me("Decessi_AnnoMin"), String)
            End Get
            Set(ByVal value As String)
                Me("Decessi_AnnoMin") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Decessi_AnnoMax() As String
            Get
                Return CType(Me("Decessi_AnnoMax"), String)
            End Get
            Set(ByVal value As String)
                Me("Decessi_AnnoMax") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Decessi_Tabella() As String
            Get
                Return CType(Me("Decessi_Tabella"), String)
            End Get
            Set(ByVal value As String)
                Me("Decessi_Tabella") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Popolazione_AnnoMin() As String
            Get
                Return CType(Me("Popolazione_AnnoMin"), String)
            End Get
            Set(ByVal value As String)
                Me("Popolazione_AnnoMin") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Popolazione_AnnoMax() As String
            Get
                Return CType(Me("Popolazione_AnnoMax"), String)
            End Get
            Set(ByVal value As String)
                Me("Popolazione_AnnoMax") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Popolazione_Tabella() As String
            Get
                Return CType(Me("Popolazione_Tabella"), String)
            End Get
            Set(ByVal value As String)
                Me("Popolazione_Tabella") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property c0() As String
            Get
                Return CType(Me("c0"), String)
            End Get
            Set(ByVal value As String)
                Me("c0") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property c1() As String
            Get
                Return CType(Me("c1"), String)
            End Get
            Set(ByVal value As String)
                Me("c1") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property c2() As String
            Get
                Return CType(Me("c2"), String)
            End Get
            Set(ByVal value As String)
                Me("c2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property c3() As String
            Get
                Return CType(Me("c3"), String)
            End Get
            Set(ByVal value As String)
                Me("c3") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property c4() As String
            Get
                Return CType(Me("c4"), String)
            End Get
            Set(ByVal value As String)
                Me("c4") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property c5() As String
            Get
                Return CType(Me("c5"), String)
            End Get
            Set(ByVal value As String)
                Me("c5") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property c6() As String
            Get
                Return CType(Me("c6"), String)
            End Get
            Set(ByVal value As String)
                Me("c6") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property c7() As String
            Get
                Return CType(Me("c7"), String)
            End Get
            Set(ByVal value As String)
                Me("c7") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property c8() As String
            Get
                Return CType(Me("c8"), String)
            End Get
            Set(ByVal value As String)
                Me("c8") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property c9() As String
            Get
                Return CType(Me("c9"), String)
            End Get
            Set(ByVal value As String)
                Me("c9") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property Correzioni() As Integer
            Get
                Return CType(Me("Correzioni"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("Correzioni") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property CorrezioniValore() As Long
            Get
                Return CType(Me("CorrezioniValore"), Long)
            End Get
            Set(ByVal value As Long)
                Me("CorrezioniValore") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property Peso() As Long
            Get
                Return CType(Me("Peso"), Long)
            End Get
            Set(ByVal value As Long)
                Me("Peso") = value
            End Set
        End Property

    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.CheckSOLVOLIN.My.MySettings
            Get
                Return Global.CheckSOLVOLIN.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
