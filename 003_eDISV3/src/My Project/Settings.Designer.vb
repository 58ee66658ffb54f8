'------------------------------------------------------------------------------
' Settings of the program (see Settings.settings): user-scoped, saved by My.Settings.Save.
'------------------------------------------------------------------------------
Option Strict On
Option Explicit On

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=127.0.0.1;Initial Catalog=eDISV3;Persist Security Info=True;User ID=edis;Password=edis;Connect Timeout=180")>
        Public Property iConnect() As String
            Get
                Return CType(Me("iConnect"), String)
            End Get
            Set
                Me("iConnect") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("127.0.0.1")>
        Public Property iIP() As String
            Get
                Return CType(Me("iIP"), String)
            End Get
            Set
                Me("iIP") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("eDISV3")>
        Public Property iDB() As String
            Get
                Return CType(Me("iDB"), String)
            End Get
            Set
                Me("iDB") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("edis")>
        Public Property iUser() As String
            Get
                Return CType(Me("iUser"), String)
            End Get
            Set
                Me("iUser") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("edis")>
        Public Property iPass() As String
            Get
                Return CType(Me("iPass"), String)
            End Get
            Set
                Me("iPass") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property myFormLoad() As String
            Get
                Return CType(Me("myFormLoad"), String)
            End Get
            Set
                Me("myFormLoad") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property myUser() As String
            Get
                Return CType(Me("myUser"), String)
            End Get
            Set
                Me("myUser") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("DevExpress Style")>
        Public Property ApplicationSkinName() As String
            Get
                Return CType(Me("ApplicationSkinName"), String)
            End Get
            Set
                Me("ApplicationSkinName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property sShowAutoFilterRow() As Boolean
            Get
                Return CType(Me("sShowAutoFilterRow"), Boolean)
            End Get
            Set
                Me("sShowAutoFilterRow") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property sColumnAutoWidth() As Boolean
            Get
                Return CType(Me("sColumnAutoWidth"), Boolean)
            End Get
            Set
                Me("sColumnAutoWidth") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property sEnableAppearanceEvenRow() As Boolean
            Get
                Return CType(Me("sEnableAppearanceEvenRow"), Boolean)
            End Get
            Set
                Me("sEnableAppearanceEvenRow") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property sEnableAppearanceOddRow() As Boolean
            Get
                Return CType(Me("sEnableAppearanceOddRow"), Boolean)
            End Get
            Set
                Me("sEnableAppearanceOddRow") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property sShowColumnHeaders() As Boolean
            Get
                Return CType(Me("sShowColumnHeaders"), Boolean)
            End Get
            Set
                Me("sShowColumnHeaders") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property sShowFooter() As Boolean
            Get
                Return CType(Me("sShowFooter"), Boolean)
            End Get
            Set
                Me("sShowFooter") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("10")>
        Public Property myFontSize_4() As String
            Get
                Return CType(Me("myFontSize_4"), String)
            End Get
            Set
                Me("myFontSize_4") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("10")>
        Public Property myFontSize_7() As String
            Get
                Return CType(Me("myFontSize_7"), String)
            End Get
            Set
                Me("myFontSize_7") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("10")>
        Public Property myFontSize_8() As String
            Get
                Return CType(Me("myFontSize_8"), String)
            End Get
            Set
                Me("myFontSize_8") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("10")>
        Public Property myFontSize_16() As String
            Get
                Return CType(Me("myFontSize_16"), String)
            End Get
            Set
                Me("myFontSize_16") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("10")>
        Public Property myFontSize_21() As String
            Get
                Return CType(Me("myFontSize_21"), String)
            End Get
            Set
                Me("myFontSize_21") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property myRefresh_7() As String
            Get
                Return CType(Me("myRefresh_7"), String)
            End Get
            Set
                Me("myRefresh_7") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property myRefresh_8() As String
            Get
                Return CType(Me("myRefresh_8"), String)
            End Get
            Set
                Me("myRefresh_8") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property myRefresh_16() As String
            Get
                Return CType(Me("myRefresh_16"), String)
            End Get
            Set
                Me("myRefresh_16") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property myRefresh_21() As String
            Get
                Return CType(Me("myRefresh_21"), String)
            End Get
            Set
                Me("myRefresh_21") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property mySort_7() As String
            Get
                Return CType(Me("mySort_7"), String)
            End Get
            Set
                Me("mySort_7") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property mySort_8() As String
            Get
                Return CType(Me("mySort_8"), String)
            End Get
            Set
                Me("mySort_8") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Images/")>
        Public Property ImagePath() As String
            Get
                Return CType(Me("ImagePath"), String)
            End Get
            Set
                Me("ImagePath") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property myKey() As String
            Get
                Return CType(Me("myKey"), String)
            End Get
            Set
                Me("myKey") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.eDISV3.My.MySettings
            Get
                Return Global.eDISV3.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
