' Generated from Settings.settings: the user-scoped settings the program reads and writes, saved by
' My.Settings.Save and, through the Shutdown handler below, when the application closes.
Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        Private Shared Sub AutoSaveSettings(sender As Global.System.Object, e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property FirstRun() As Boolean
            Get
                Return CType(Me("FirstRun"), Boolean)
            End Get
            Set
                Me("FirstRun") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property ADKPath() As String
            Get
                Return CType(Me("ADKPath"), String)
            End Get
            Set
                Me("ADKPath") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property AppData() As String
            Get
                Return CType(Me("AppData"), String)
            End Get
            Set
                Me("AppData") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property OSIs64Bit() As Boolean
            Get
                Return CType(Me("OSIs64Bit"), Boolean)
            End Get
            Set
                Me("OSIs64Bit") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DISMOutput() As Boolean
            Get
                Return CType(Me("DISMOutput"), Boolean)
            End Get
            Set
                Me("DISMOutput") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("30")>
        Public Property Colors_Tiles_Red() As Integer
            Get
                Return CType(Me("Colors_Tiles_Red"), Integer)
            End Get
            Set
                Me("Colors_Tiles_Red") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("144")>
        Public Property Colors_Tiles_Green() As Integer
            Get
                Return CType(Me("Colors_Tiles_Green"), Integer)
            End Get
            Set
                Me("Colors_Tiles_Green") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("255")>
        Public Property Colors_Tiles_Blue() As Integer
            Get
                Return CType(Me("Colors_Tiles_Blue"), Integer)
            End Get
            Set
                Me("Colors_Tiles_Blue") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("100")>
        Public Property Colors_Tiles_Red_Hover() As Integer
            Get
                Return CType(Me("Colors_Tiles_Red_Hover"), Integer)
            End Get
            Set
                Me("Colors_Tiles_Red_Hover") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("180")>
        Public Property Colors_Tiles_Green_Hover() As Integer
            Get
                Return CType(Me("Colors_Tiles_Green_Hover"), Integer)
            End Get
            Set
                Me("Colors_Tiles_Green_Hover") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("255")>
        Public Property Colors_Tiles_Blue_Hover() As Integer
            Get
                Return CType(Me("Colors_Tiles_Blue_Hover"), Integer)
            End Get
            Set
                Me("Colors_Tiles_Blue_Hover") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("16")>
        Public Property Colors_Tiles_Red_Click() As Integer
            Get
                Return CType(Me("Colors_Tiles_Red_Click"), Integer)
            End Get
            Set
                Me("Colors_Tiles_Red_Click") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("100")>
        Public Property Colors_Tiles_Green_Click() As Integer
            Get
                Return CType(Me("Colors_Tiles_Green_Click"), Integer)
            End Get
            Set
                Me("Colors_Tiles_Green_Click") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("200")>
        Public Property Colors_Tiles_Blue_Click() As Integer
            Get
                Return CType(Me("Colors_Tiles_Blue_Click"), Integer)
            End Get
            Set
                Me("Colors_Tiles_Blue_Click") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("169")>
        Public Property Colors_BackGround_Red() As Integer
            Get
                Return CType(Me("Colors_BackGround_Red"), Integer)
            End Get
            Set
                Me("Colors_BackGround_Red") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("169")>
        Public Property Colors_BackGroun_Green() As Integer
            Get
                Return CType(Me("Colors_BackGroun_Green"), Integer)
            End Get
            Set
                Me("Colors_BackGroun_Green") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("169")>
        Public Property Colors_BackGround_Blue() As Integer
            Get
                Return CType(Me("Colors_BackGround_Blue"), Integer)
            End Get
            Set
                Me("Colors_BackGround_Blue") = Value
            End Set
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.DALDETOR.My.MySettings
            Get
                Return Global.DALDETOR.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
