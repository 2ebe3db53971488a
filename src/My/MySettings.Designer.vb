Namespace My
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "8.0.0.0"), _
 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
Partial Friend NotInheritable Class MySettings
    Inherits Global.System.Configuration.ApplicationSettingsBase

    Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

    Public Shared ReadOnly Property [Default]() As MySettings
        Get
            Return defaultInstance
        End Get
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("10")> _
    Public Property HUDPosX() As Integer
        Get
            Return CType(Me("HUDPosX"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("HUDPosX") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("60")> _
    Public Property HUDPosY() As Integer
        Get
            Return CType(Me("HUDPosY"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("HUDPosY") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property HUDVisible() As Boolean
        Get
            Return CType(Me("HUDVisible"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("HUDVisible") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("170")> _
    Public Property HUDWidth() As Integer
        Get
            Return CType(Me("HUDWidth"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("HUDWidth") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("70")> _
    Public Property HUDHeight() As Integer
        Get
            Return CType(Me("HUDHeight"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("HUDHeight") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property FilterMagic() As Boolean
        Get
            Return CType(Me("FilterMagic"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("FilterMagic") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("//")> _
    Public Property Previx() As String
        Get
            Return CType(Me("Previx"), String)
        End Get
        Set(ByVal value As String)
            Me("Previx") = value
        End Set
    End Property
End Class
End Namespace
